<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.billOriginationComboBox = New System.Windows.Forms.ComboBox
        Me.billNumberTextBox = New System.Windows.Forms.TextBox
        Me.addCustomIssueNowButton = New System.Windows.Forms.Button
        Me.sessionComboBox = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.moreCustomIssueLabel = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(268, 57)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Dont see an issue you care about? If you know the bill number and origination add " & _
            "it here! If 2% of users add the bill it will show up for everyone."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Bill Origination: "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Bill Number: "
        '
        'billOriginationComboBox
        '
        Me.billOriginationComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.billOriginationComboBox.FormattingEnabled = True
        Me.billOriginationComboBox.Items.AddRange(New Object() {"House", "Senate"})
        Me.billOriginationComboBox.Location = New System.Drawing.Point(98, 107)
        Me.billOriginationComboBox.Name = "billOriginationComboBox"
        Me.billOriginationComboBox.Size = New System.Drawing.Size(121, 21)
        Me.billOriginationComboBox.TabIndex = 3
        '
        'billNumberTextBox
        '
        Me.billNumberTextBox.Location = New System.Drawing.Point(98, 154)
        Me.billNumberTextBox.Name = "billNumberTextBox"
        Me.billNumberTextBox.Size = New System.Drawing.Size(100, 20)
        Me.billNumberTextBox.TabIndex = 4
        '
        'addCustomIssueNowButton
        '
        Me.addCustomIssueNowButton.Location = New System.Drawing.Point(98, 197)
        Me.addCustomIssueNowButton.Name = "addCustomIssueNowButton"
        Me.addCustomIssueNowButton.Size = New System.Drawing.Size(121, 23)
        Me.addCustomIssueNowButton.TabIndex = 5
        Me.addCustomIssueNowButton.Text = "Add Custom Issue"
        Me.addCustomIssueNowButton.UseVisualStyleBackColor = True
        '
        'sessionComboBox
        '
        Me.sessionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sessionComboBox.FormattingEnabled = True
        Me.sessionComboBox.Items.AddRange(New Object() {"111"})
        Me.sessionComboBox.Location = New System.Drawing.Point(98, 70)
        Me.sessionComboBox.Name = "sessionComboBox"
        Me.sessionComboBox.Size = New System.Drawing.Size(121, 21)
        Me.sessionComboBox.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Session: "
        '
        'moreCustomIssueLabel
        '
        Me.moreCustomIssueLabel.Location = New System.Drawing.Point(98, 241)
        Me.moreCustomIssueLabel.Name = "moreCustomIssueLabel"
        Me.moreCustomIssueLabel.Size = New System.Drawing.Size(167, 29)
        Me.moreCustomIssueLabel.TabIndex = 8
        Me.moreCustomIssueLabel.TabStop = True
        Me.moreCustomIssueLabel.Text = "Want to see what other users are adding? Click here!"
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 281)
        Me.Controls.Add(Me.moreCustomIssueLabel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.sessionComboBox)
        Me.Controls.Add(Me.addCustomIssueNowButton)
        Me.Controls.Add(Me.billNumberTextBox)
        Me.Controls.Add(Me.billOriginationComboBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Custom Issue"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents billOriginationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents billNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents addCustomIssueNowButton As System.Windows.Forms.Button
    Friend WithEvents sessionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents moreCustomIssueLabel As System.Windows.Forms.LinkLabel
End Class
