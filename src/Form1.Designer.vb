<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.textEmail = New System.Windows.Forms.TextBox()
        Me.textPassword = New System.Windows.Forms.TextBox()
        Me.textZipcode = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.comboState = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.createUserPanel = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.VerificationPanel = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.HaveCodeButton = New System.Windows.Forms.Button()
        Me.GetVerificationButton = New System.Windows.Forms.Button()
        Me.CellNumTextBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.alreadyVerifiedLoginPanel = New System.Windows.Forms.Panel()
        Me.createLoginButton = New System.Windows.Forms.Button()
        Me.loginAlreadyVerfiedButton = New System.Windows.Forms.Button()
        Me.passwordVerfiedTextbox = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.emailVerfiedTextbox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.createUserPanel.SuspendLayout()
        Me.VerificationPanel.SuspendLayout()
        Me.alreadyVerifiedLoginPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'textEmail
        '
        Me.textEmail.Location = New System.Drawing.Point(109, 78)
        Me.textEmail.Name = "textEmail"
        Me.textEmail.Size = New System.Drawing.Size(125, 20)
        Me.textEmail.TabIndex = 0
        Me.textEmail.Tag = ""
        '
        'textPassword
        '
        Me.textPassword.Location = New System.Drawing.Point(109, 105)
        Me.textPassword.Name = "textPassword"
        Me.textPassword.Size = New System.Drawing.Size(125, 20)
        Me.textPassword.TabIndex = 1
        '
        'textZipcode
        '
        Me.textZipcode.Location = New System.Drawing.Point(109, 132)
        Me.textZipcode.Name = "textZipcode"
        Me.textZipcode.Size = New System.Drawing.Size(125, 20)
        Me.textZipcode.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 64)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Create or use your existing EvvoZo Account Here. Please enter the informati" & _
            "on below to create/login to your account."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 20)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "* Email"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "* Create Password"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "* Zip Code"
        '
        'comboState
        '
        Me.comboState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboState.Location = New System.Drawing.Point(109, 159)
        Me.comboState.Name = "comboState"
        Me.comboState.Size = New System.Drawing.Size(125, 21)
        Me.comboState.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "* State"
        '
        'btnSubmit
        '
        Me.btnSubmit.Location = New System.Drawing.Point(71, 234)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(95, 28)
        Me.btnSubmit.TabIndex = 9
        Me.btnSubmit.Text = "Submit"
        '
        'createUserPanel
        '
        Me.createUserPanel.Controls.Add(Me.Label13)
        Me.createUserPanel.Controls.Add(Me.Label1)
        Me.createUserPanel.Controls.Add(Me.btnSubmit)
        Me.createUserPanel.Controls.Add(Me.Label2)
        Me.createUserPanel.Controls.Add(Me.textEmail)
        Me.createUserPanel.Controls.Add(Me.textPassword)
        Me.createUserPanel.Controls.Add(Me.Label5)
        Me.createUserPanel.Controls.Add(Me.textZipcode)
        Me.createUserPanel.Controls.Add(Me.comboState)
        Me.createUserPanel.Controls.Add(Me.Label3)
        Me.createUserPanel.Controls.Add(Me.Label4)
        Me.createUserPanel.Location = New System.Drawing.Point(95, 280)
        Me.createUserPanel.Name = "createUserPanel"
        Me.createUserPanel.Size = New System.Drawing.Size(237, 265)
        Me.createUserPanel.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "* = Required"
        '
        'VerificationPanel
        '
        Me.VerificationPanel.Controls.Add(Me.Label9)
        Me.VerificationPanel.Controls.Add(Me.HaveCodeButton)
        Me.VerificationPanel.Controls.Add(Me.GetVerificationButton)
        Me.VerificationPanel.Controls.Add(Me.CellNumTextBox)
        Me.VerificationPanel.Controls.Add(Me.Label8)
        Me.VerificationPanel.Controls.Add(Me.Label7)
        Me.VerificationPanel.Location = New System.Drawing.Point(11, 12)
        Me.VerificationPanel.Name = "VerificationPanel"
        Me.VerificationPanel.Size = New System.Drawing.Size(272, 262)
        Me.VerificationPanel.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(46, 201)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(176, 19)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Already have a code? Click below."
        '
        'HaveCodeButton
        '
        Me.HaveCodeButton.Location = New System.Drawing.Point(127, 223)
        Me.HaveCodeButton.Name = "HaveCodeButton"
        Me.HaveCodeButton.Size = New System.Drawing.Size(129, 24)
        Me.HaveCodeButton.TabIndex = 4
        Me.HaveCodeButton.Text = "Proceed To Login"
        '
        'GetVerificationButton
        '
        Me.GetVerificationButton.Location = New System.Drawing.Point(127, 148)
        Me.GetVerificationButton.Name = "GetVerificationButton"
        Me.GetVerificationButton.Size = New System.Drawing.Size(129, 24)
        Me.GetVerificationButton.TabIndex = 3
        Me.GetVerificationButton.Text = "Get Verify Code"
        '
        'CellNumTextBox
        '
        Me.CellNumTextBox.Location = New System.Drawing.Point(84, 122)
        Me.CellNumTextBox.Name = "CellNumTextBox"
        Me.CellNumTextBox.Size = New System.Drawing.Size(172, 20)
        Me.CellNumTextBox.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 20)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Cell Number:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(255, 107)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'alreadyVerifiedLoginPanel
        '
        Me.alreadyVerifiedLoginPanel.Controls.Add(Me.createLoginButton)
        Me.alreadyVerifiedLoginPanel.Controls.Add(Me.loginAlreadyVerfiedButton)
        Me.alreadyVerifiedLoginPanel.Controls.Add(Me.passwordVerfiedTextbox)
        Me.alreadyVerifiedLoginPanel.Controls.Add(Me.Label12)
        Me.alreadyVerifiedLoginPanel.Controls.Add(Me.Label11)
        Me.alreadyVerifiedLoginPanel.Controls.Add(Me.emailVerfiedTextbox)
        Me.alreadyVerifiedLoginPanel.Controls.Add(Me.Label10)
        Me.alreadyVerifiedLoginPanel.Location = New System.Drawing.Point(273, 25)
        Me.alreadyVerifiedLoginPanel.Name = "alreadyVerifiedLoginPanel"
        Me.alreadyVerifiedLoginPanel.Size = New System.Drawing.Size(297, 271)
        Me.alreadyVerifiedLoginPanel.TabIndex = 2
        '
        'createLoginButton
        '
        Me.createLoginButton.Location = New System.Drawing.Point(88, 240)
        Me.createLoginButton.Name = "createLoginButton"
        Me.createLoginButton.Size = New System.Drawing.Size(125, 23)
        Me.createLoginButton.TabIndex = 6
        Me.createLoginButton.Text = "Create Login"
        Me.createLoginButton.UseVisualStyleBackColor = True
        '
        'loginAlreadyVerfiedButton
        '
        Me.loginAlreadyVerfiedButton.Location = New System.Drawing.Point(161, 181)
        Me.loginAlreadyVerfiedButton.Name = "loginAlreadyVerfiedButton"
        Me.loginAlreadyVerfiedButton.Size = New System.Drawing.Size(75, 23)
        Me.loginAlreadyVerfiedButton.TabIndex = 5
        Me.loginAlreadyVerfiedButton.Text = "Login"
        Me.loginAlreadyVerfiedButton.UseVisualStyleBackColor = True
        '
        'passwordVerfiedTextbox
        '
        Me.passwordVerfiedTextbox.Location = New System.Drawing.Point(88, 147)
        Me.passwordVerfiedTextbox.Name = "passwordVerfiedTextbox"
        Me.passwordVerfiedTextbox.Size = New System.Drawing.Size(148, 20)
        Me.passwordVerfiedTextbox.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(4, 147)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 24)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Password:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Email Address:"
        '
        'emailVerfiedTextbox
        '
        Me.emailVerfiedTextbox.Location = New System.Drawing.Point(88, 114)
        Me.emailVerfiedTextbox.Name = "emailVerfiedTextbox"
        Me.emailVerfiedTextbox.Size = New System.Drawing.Size(148, 20)
        Me.emailVerfiedTextbox.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(248, 70)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Welcome to EvvoZo! If you already have a verified login please use it below" & _
            ". If not please create one by going through our verification process. Thanks!"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(363, 314)
        Me.Controls.Add(Me.alreadyVerifiedLoginPanel)
        Me.Controls.Add(Me.createUserPanel)
        Me.Controls.Add(Me.VerificationPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome To EvvoZo"
        Me.createUserPanel.ResumeLayout(False)
        Me.createUserPanel.PerformLayout()
        Me.VerificationPanel.ResumeLayout(False)
        Me.VerificationPanel.PerformLayout()
        Me.alreadyVerifiedLoginPanel.ResumeLayout(False)
        Me.alreadyVerifiedLoginPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents textEmail As System.Windows.Forms.TextBox
    Friend WithEvents textPassword As System.Windows.Forms.TextBox
    Friend WithEvents textZipcode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents comboState As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents createUserPanel As System.Windows.Forms.Panel
    Friend WithEvents VerificationPanel As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents HaveCodeButton As System.Windows.Forms.Button
    Friend WithEvents GetVerificationButton As System.Windows.Forms.Button
    Friend WithEvents CellNumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents alreadyVerifiedLoginPanel As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents emailVerfiedTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents createLoginButton As System.Windows.Forms.Button
    Friend WithEvents loginAlreadyVerfiedButton As System.Windows.Forms.Button
    Friend WithEvents passwordVerfiedTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
