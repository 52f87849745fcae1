<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form5))
        Me.Label1 = New System.Windows.Forms.Label
        Me.nameTextBox = New System.Windows.Forms.TextBox
        Me.birthYearTextBox = New System.Windows.Forms.TextBox
        Me.genderComboBox = New System.Windows.Forms.ComboBox
        Me.partyComboBox = New System.Windows.Forms.ComboBox
        Me.raceComboBox = New System.Windows.Forms.ComboBox
        Me.educationComboBox = New System.Windows.Forms.ComboBox
        Me.votedLastComboBox = New System.Windows.Forms.ComboBox
        Me.submitButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(267, 52)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please create your EvvoZo Profile. This information is valuable to your le" & _
            "gislator when you vote and also is how we plan to keep EvvoZo free!"
        '
        'nameTextBox
        '
        Me.nameTextBox.Location = New System.Drawing.Point(133, 68)
        Me.nameTextBox.Name = "nameTextBox"
        Me.nameTextBox.Size = New System.Drawing.Size(100, 20)
        Me.nameTextBox.TabIndex = 1
        '
        'birthYearTextBox
        '
        Me.birthYearTextBox.Location = New System.Drawing.Point(133, 95)
        Me.birthYearTextBox.Name = "birthYearTextBox"
        Me.birthYearTextBox.Size = New System.Drawing.Size(100, 20)
        Me.birthYearTextBox.TabIndex = 2
        '
        'genderComboBox
        '
        Me.genderComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.genderComboBox.FormattingEnabled = True
        Me.genderComboBox.Items.AddRange(New Object() {"Male", "Female"})
        Me.genderComboBox.Location = New System.Drawing.Point(133, 122)
        Me.genderComboBox.Name = "genderComboBox"
        Me.genderComboBox.Size = New System.Drawing.Size(121, 21)
        Me.genderComboBox.TabIndex = 3
        '
        'partyComboBox
        '
        Me.partyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.partyComboBox.FormattingEnabled = True
        Me.partyComboBox.Items.AddRange(New Object() {"Democratic Party", "Republican Party", "Constitution Party", "Green Party", "Libertarian Party", "Independent", "Other"})
        Me.partyComboBox.Location = New System.Drawing.Point(133, 150)
        Me.partyComboBox.Name = "partyComboBox"
        Me.partyComboBox.Size = New System.Drawing.Size(121, 21)
        Me.partyComboBox.TabIndex = 4
        '
        'raceComboBox
        '
        Me.raceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.raceComboBox.FormattingEnabled = True
        Me.raceComboBox.Items.AddRange(New Object() {"White", "Black or African American", "American Indian and Alaska Native", "Asian", "Native Hawaiian or Pacific Islander", "Hispanic", "Other"})
        Me.raceComboBox.Location = New System.Drawing.Point(133, 178)
        Me.raceComboBox.Name = "raceComboBox"
        Me.raceComboBox.Size = New System.Drawing.Size(121, 21)
        Me.raceComboBox.TabIndex = 5
        '
        'educationComboBox
        '
        Me.educationComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.educationComboBox.FormattingEnabled = True
        Me.educationComboBox.Items.AddRange(New Object() {"High School", "College Degree", "Masters Degree", "Doctorate Degree"})
        Me.educationComboBox.Location = New System.Drawing.Point(133, 206)
        Me.educationComboBox.Name = "educationComboBox"
        Me.educationComboBox.Size = New System.Drawing.Size(121, 21)
        Me.educationComboBox.TabIndex = 6
        '
        'votedLastComboBox
        '
        Me.votedLastComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.votedLastComboBox.FormattingEnabled = True
        Me.votedLastComboBox.Items.AddRange(New Object() {"Yes", "No"})
        Me.votedLastComboBox.Location = New System.Drawing.Point(133, 234)
        Me.votedLastComboBox.Name = "votedLastComboBox"
        Me.votedLastComboBox.Size = New System.Drawing.Size(121, 21)
        Me.votedLastComboBox.TabIndex = 7
        '
        'submitButton
        '
        Me.submitButton.Location = New System.Drawing.Point(92, 273)
        Me.submitButton.Name = "submitButton"
        Me.submitButton.Size = New System.Drawing.Size(101, 23)
        Me.submitButton.TabIndex = 8
        Me.submitButton.Text = "Submit"
        Me.submitButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Birth Year (ex. 1975):"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(83, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Gender:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(54, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Political Party:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(77, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Ethnicity:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(69, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Education:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 234)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Voted In Last Election?"
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 308)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.submitButton)
        Me.Controls.Add(Me.votedLastComboBox)
        Me.Controls.Add(Me.educationComboBox)
        Me.Controls.Add(Me.raceComboBox)
        Me.Controls.Add(Me.partyComboBox)
        Me.Controls.Add(Me.genderComboBox)
        Me.Controls.Add(Me.birthYearTextBox)
        Me.Controls.Add(Me.nameTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form5"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvvoZo Profile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents birthYearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents genderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents partyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents raceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents educationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents votedLastComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents submitButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
