<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.loadprogressbar = New System.Windows.Forms.ProgressBar()
        Me.vvlogo = New System.Windows.Forms.PictureBox()
        CType(Me.vvlogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'loadprogressbar
        '
        Me.loadprogressbar.Location = New System.Drawing.Point(41, 198)
        Me.loadprogressbar.Name = "loadprogressbar"
        Me.loadprogressbar.Size = New System.Drawing.Size(164, 20)
        Me.loadprogressbar.TabIndex = 1
        '
        'vvlogo
        '
        Me.vvlogo.ErrorImage = Nothing
        Me.vvlogo.Image = My.Resources.Resources.evvozo_logo
        Me.vvlogo.Location = New System.Drawing.Point(24, 62)
        Me.vvlogo.Name = "vvlogo"
        Me.vvlogo.Size = New System.Drawing.Size(198, 103)
        Me.vvlogo.TabIndex = 0
        Me.vvlogo.TabStop = False
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(246, 268)
        Me.Controls.Add(Me.vvlogo)
        Me.Controls.Add(Me.loadprogressbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mainMenu1
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loading EvvoZo"
        CType(Me.vvlogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents loadprogressbar As System.Windows.Forms.ProgressBar
    Friend WithEvents vvlogo As System.Windows.Forms.PictureBox

End Class
