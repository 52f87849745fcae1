<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.voteNowMenuItem = New System.Windows.Forms.MenuItem()
        Me.voteSummaryMenuItem = New System.Windows.Forms.MenuItem()
        Me.approvalRatingsMenuItem = New System.Windows.Forms.MenuItem()
        Me.writeLegislatorsMenuItem = New System.Windows.Forms.MenuItem()
        Me.lensesMenuItem = New System.Windows.Forms.MenuItem()
        Me.settingsMenuItem = New System.Windows.Forms.MenuItem()
        Me.profileMenuItem = New System.Windows.Forms.MenuItem()
        Me.addCustomIssueMenuItem = New System.Windows.Forms.MenuItem()
        Me.voteNowPanel = New System.Windows.Forms.Panel()
        Me.categoryComboBox = New System.Windows.Forms.ComboBox()
        Me.billProgressComboBox = New System.Windows.Forms.ComboBox()
        Me.sortByComboBox = New System.Windows.Forms.ComboBox()
        Me.showBillsButton = New System.Windows.Forms.Button()
        Me.previousPageButton = New System.Windows.Forms.Button()
        Me.nextPageButton = New System.Windows.Forms.Button()
        Me.voteNowList = New System.Windows.Forms.FlowLayoutPanel()
        Me.voteSummaryPanel = New System.Windows.Forms.Panel()
        Me.voteSummaryList = New System.Windows.Forms.FlowLayoutPanel()
        Me.legislatorDetailPanel = New System.Windows.Forms.Panel()
        Me.repCommentsButton = New System.Windows.Forms.Button()
        Me.legislatorDetailList = New System.Windows.Forms.FlowLayoutPanel()
        Me.approvalRatingsPanel = New System.Windows.Forms.Panel()
        Me.approvalRatingsList = New System.Windows.Forms.FlowLayoutPanel()
        Me.commentsPanel = New System.Windows.Forms.Panel()
        Me.previousCommentsButton = New System.Windows.Forms.Button()
        Me.nextCommentsButton = New System.Windows.Forms.Button()
        Me.friendsCommentsCheckBox = New System.Windows.Forms.CheckBox()
        Me.commentsList = New System.Windows.Forms.FlowLayoutPanel()
        Me.commentTextBox = New System.Windows.Forms.TextBox()
        Me.postCommentButton = New System.Windows.Forms.Button()
        Me.writeLegislatorsPanel = New System.Windows.Forms.Panel()
        Me.legislatorCheckList = New System.Windows.Forms.FlowLayoutPanel()
        Me.emailLabel = New System.Windows.Forms.Label()
        Me.emailTextBox = New System.Windows.Forms.TextBox()
        Me.subjectLabel = New System.Windows.Forms.Label()
        Me.subjectTextBox = New System.Windows.Forms.TextBox()
        Me.messageLabel = New System.Windows.Forms.Label()
        Me.messageTextBox = New System.Windows.Forms.TextBox()
        Me.sendMessageButton = New System.Windows.Forms.Button()
        Me.lensesPanel = New System.Windows.Forms.Panel()
        Me.lensesList = New System.Windows.Forms.FlowLayoutPanel()
        Me.settingsPanel = New System.Windows.Forms.Panel()
        Me.zipcodeLabel = New System.Windows.Forms.Label()
        Me.zipcodeTextBox = New System.Windows.Forms.TextBox()
        Me.stateLabel = New System.Windows.Forms.Label()
        Me.stateTextBox = New System.Windows.Forms.TextBox()
        Me.nicknameLabel = New System.Windows.Forms.Label()
        Me.nicknameTextBox = New System.Windows.Forms.TextBox()
        Me.saveSettingsButton = New System.Windows.Forms.Button()
        Me.voteNowPanel.SuspendLayout()
        Me.voteSummaryPanel.SuspendLayout()
        Me.legislatorDetailPanel.SuspendLayout()
        Me.approvalRatingsPanel.SuspendLayout()
        Me.commentsPanel.SuspendLayout()
        Me.writeLegislatorsPanel.SuspendLayout()
        Me.lensesPanel.SuspendLayout()
        Me.settingsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.voteNowMenuItem, Me.voteSummaryMenuItem, Me.approvalRatingsMenuItem, Me.writeLegislatorsMenuItem, Me.lensesMenuItem, Me.settingsMenuItem, Me.profileMenuItem, Me.addCustomIssueMenuItem})
        '
        'voteNowMenuItem
        '
        Me.voteNowMenuItem.Index = 0
        Me.voteNowMenuItem.Text = "Vote Now"
        '
        'voteSummaryMenuItem
        '
        Me.voteSummaryMenuItem.Index = 1
        Me.voteSummaryMenuItem.Text = "Vote Summary"
        '
        'approvalRatingsMenuItem
        '
        Me.approvalRatingsMenuItem.Index = 2
        Me.approvalRatingsMenuItem.Text = "Approval Ratings"
        '
        'writeLegislatorsMenuItem
        '
        Me.writeLegislatorsMenuItem.Index = 3
        Me.writeLegislatorsMenuItem.Text = "Write Legislators"
        '
        'lensesMenuItem
        '
        Me.lensesMenuItem.Index = 4
        Me.lensesMenuItem.Text = "Lenses"
        '
        'settingsMenuItem
        '
        Me.settingsMenuItem.Index = 5
        Me.settingsMenuItem.Text = "Settings"
        '
        'profileMenuItem
        '
        Me.profileMenuItem.Index = 6
        Me.profileMenuItem.Text = "Profile"
        '
        'addCustomIssueMenuItem
        '
        Me.addCustomIssueMenuItem.Index = 7
        Me.addCustomIssueMenuItem.Text = "Add Custom Issue"
        '
        'voteNowPanel
        '
        Me.voteNowPanel.Controls.Add(Me.categoryComboBox)
        Me.voteNowPanel.Controls.Add(Me.billProgressComboBox)
        Me.voteNowPanel.Controls.Add(Me.sortByComboBox)
        Me.voteNowPanel.Controls.Add(Me.showBillsButton)
        Me.voteNowPanel.Controls.Add(Me.previousPageButton)
        Me.voteNowPanel.Controls.Add(Me.nextPageButton)
        Me.voteNowPanel.Controls.Add(Me.voteNowList)
        Me.voteNowPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.voteNowPanel.Location = New System.Drawing.Point(0, 0)
        Me.voteNowPanel.Name = "voteNowPanel"
        Me.voteNowPanel.Size = New System.Drawing.Size(600, 520)
        Me.voteNowPanel.TabIndex = 0
        '
        'categoryComboBox
        '
        Me.categoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.categoryComboBox.Location = New System.Drawing.Point(3, 5)
        Me.categoryComboBox.Name = "categoryComboBox"
        Me.categoryComboBox.Size = New System.Drawing.Size(130, 21)
        Me.categoryComboBox.TabIndex = 0
        '
        'billProgressComboBox
        '
        Me.billProgressComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.billProgressComboBox.Items.AddRange(New Object() {"all", "introduced", "passed"})
        Me.billProgressComboBox.Location = New System.Drawing.Point(139, 5)
        Me.billProgressComboBox.Name = "billProgressComboBox"
        Me.billProgressComboBox.Size = New System.Drawing.Size(100, 21)
        Me.billProgressComboBox.TabIndex = 1
        '
        'sortByComboBox
        '
        Me.sortByComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sortByComboBox.Items.AddRange(New Object() {"mostpopular", "newest"})
        Me.sortByComboBox.Location = New System.Drawing.Point(245, 5)
        Me.sortByComboBox.Name = "sortByComboBox"
        Me.sortByComboBox.Size = New System.Drawing.Size(100, 21)
        Me.sortByComboBox.TabIndex = 2
        '
        'showBillsButton
        '
        Me.showBillsButton.Location = New System.Drawing.Point(351, 4)
        Me.showBillsButton.Name = "showBillsButton"
        Me.showBillsButton.Size = New System.Drawing.Size(75, 23)
        Me.showBillsButton.TabIndex = 3
        Me.showBillsButton.Text = "Show"
        '
        'previousPageButton
        '
        Me.previousPageButton.Location = New System.Drawing.Point(432, 4)
        Me.previousPageButton.Name = "previousPageButton"
        Me.previousPageButton.Size = New System.Drawing.Size(75, 23)
        Me.previousPageButton.TabIndex = 4
        Me.previousPageButton.Text = "Previous"
        '
        'nextPageButton
        '
        Me.nextPageButton.Location = New System.Drawing.Point(513, 4)
        Me.nextPageButton.Name = "nextPageButton"
        Me.nextPageButton.Size = New System.Drawing.Size(75, 23)
        Me.nextPageButton.TabIndex = 5
        Me.nextPageButton.Text = "Next"
        '
        'voteNowList
        '
        Me.voteNowList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.voteNowList.AutoScroll = True
        Me.voteNowList.Location = New System.Drawing.Point(0, 32)
        Me.voteNowList.Name = "voteNowList"
        Me.voteNowList.Size = New System.Drawing.Size(600, 488)
        Me.voteNowList.TabIndex = 6
        '
        'voteSummaryPanel
        '
        Me.voteSummaryPanel.Controls.Add(Me.voteSummaryList)
        Me.voteSummaryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.voteSummaryPanel.Location = New System.Drawing.Point(0, 0)
        Me.voteSummaryPanel.Name = "voteSummaryPanel"
        Me.voteSummaryPanel.Size = New System.Drawing.Size(600, 520)
        Me.voteSummaryPanel.TabIndex = 1
        '
        'voteSummaryList
        '
        Me.voteSummaryList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.voteSummaryList.AutoScroll = True
        Me.voteSummaryList.Location = New System.Drawing.Point(0, 0)
        Me.voteSummaryList.Name = "voteSummaryList"
        Me.voteSummaryList.Size = New System.Drawing.Size(600, 520)
        Me.voteSummaryList.TabIndex = 0
        '
        'legislatorDetailPanel
        '
        Me.legislatorDetailPanel.Controls.Add(Me.repCommentsButton)
        Me.legislatorDetailPanel.Controls.Add(Me.legislatorDetailList)
        Me.legislatorDetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.legislatorDetailPanel.Location = New System.Drawing.Point(0, 0)
        Me.legislatorDetailPanel.Name = "legislatorDetailPanel"
        Me.legislatorDetailPanel.Size = New System.Drawing.Size(600, 520)
        Me.legislatorDetailPanel.TabIndex = 2
        '
        'repCommentsButton
        '
        Me.repCommentsButton.Location = New System.Drawing.Point(3, 4)
        Me.repCommentsButton.Name = "repCommentsButton"
        Me.repCommentsButton.Size = New System.Drawing.Size(120, 23)
        Me.repCommentsButton.TabIndex = 0
        Me.repCommentsButton.Text = "Comments"
        '
        'legislatorDetailList
        '
        Me.legislatorDetailList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.legislatorDetailList.AutoScroll = True
        Me.legislatorDetailList.Location = New System.Drawing.Point(0, 32)
        Me.legislatorDetailList.Name = "legislatorDetailList"
        Me.legislatorDetailList.Size = New System.Drawing.Size(600, 488)
        Me.legislatorDetailList.TabIndex = 1
        '
        'approvalRatingsPanel
        '
        Me.approvalRatingsPanel.Controls.Add(Me.approvalRatingsList)
        Me.approvalRatingsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.approvalRatingsPanel.Location = New System.Drawing.Point(0, 0)
        Me.approvalRatingsPanel.Name = "approvalRatingsPanel"
        Me.approvalRatingsPanel.Size = New System.Drawing.Size(600, 520)
        Me.approvalRatingsPanel.TabIndex = 3
        '
        'approvalRatingsList
        '
        Me.approvalRatingsList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.approvalRatingsList.AutoScroll = True
        Me.approvalRatingsList.Location = New System.Drawing.Point(0, 0)
        Me.approvalRatingsList.Name = "approvalRatingsList"
        Me.approvalRatingsList.Size = New System.Drawing.Size(600, 520)
        Me.approvalRatingsList.TabIndex = 0
        '
        'commentsPanel
        '
        Me.commentsPanel.Controls.Add(Me.previousCommentsButton)
        Me.commentsPanel.Controls.Add(Me.nextCommentsButton)
        Me.commentsPanel.Controls.Add(Me.friendsCommentsCheckBox)
        Me.commentsPanel.Controls.Add(Me.commentsList)
        Me.commentsPanel.Controls.Add(Me.commentTextBox)
        Me.commentsPanel.Controls.Add(Me.postCommentButton)
        Me.commentsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.commentsPanel.Location = New System.Drawing.Point(0, 0)
        Me.commentsPanel.Name = "commentsPanel"
        Me.commentsPanel.Size = New System.Drawing.Size(600, 520)
        Me.commentsPanel.TabIndex = 4
        '
        'previousCommentsButton
        '
        Me.previousCommentsButton.Location = New System.Drawing.Point(3, 4)
        Me.previousCommentsButton.Name = "previousCommentsButton"
        Me.previousCommentsButton.Size = New System.Drawing.Size(75, 23)
        Me.previousCommentsButton.TabIndex = 0
        Me.previousCommentsButton.Text = "Previous"
        '
        'nextCommentsButton
        '
        Me.nextCommentsButton.Location = New System.Drawing.Point(84, 4)
        Me.nextCommentsButton.Name = "nextCommentsButton"
        Me.nextCommentsButton.Size = New System.Drawing.Size(75, 23)
        Me.nextCommentsButton.TabIndex = 1
        Me.nextCommentsButton.Text = "Next"
        '
        'friendsCommentsCheckBox
        '
        Me.friendsCommentsCheckBox.Location = New System.Drawing.Point(170, 6)
        Me.friendsCommentsCheckBox.Name = "friendsCommentsCheckBox"
        Me.friendsCommentsCheckBox.Size = New System.Drawing.Size(200, 20)
        Me.friendsCommentsCheckBox.TabIndex = 2
        Me.friendsCommentsCheckBox.Text = "Friends' comments only"
        '
        'commentsList
        '
        Me.commentsList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.commentsList.AutoScroll = True
        Me.commentsList.Location = New System.Drawing.Point(0, 32)
        Me.commentsList.Name = "commentsList"
        Me.commentsList.Size = New System.Drawing.Size(600, 408)
        Me.commentsList.TabIndex = 3
        '
        'commentTextBox
        '
        Me.commentTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.commentTextBox.Multiline = True
        Me.commentTextBox.Location = New System.Drawing.Point(3, 445)
        Me.commentTextBox.Name = "commentTextBox"
        Me.commentTextBox.Size = New System.Drawing.Size(500, 70)
        Me.commentTextBox.TabIndex = 4
        '
        'postCommentButton
        '
        Me.postCommentButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.postCommentButton.Location = New System.Drawing.Point(513, 445)
        Me.postCommentButton.Name = "postCommentButton"
        Me.postCommentButton.Size = New System.Drawing.Size(75, 23)
        Me.postCommentButton.TabIndex = 5
        Me.postCommentButton.Text = "Post"
        '
        'writeLegislatorsPanel
        '
        Me.writeLegislatorsPanel.Controls.Add(Me.legislatorCheckList)
        Me.writeLegislatorsPanel.Controls.Add(Me.emailLabel)
        Me.writeLegislatorsPanel.Controls.Add(Me.emailTextBox)
        Me.writeLegislatorsPanel.Controls.Add(Me.subjectLabel)
        Me.writeLegislatorsPanel.Controls.Add(Me.subjectTextBox)
        Me.writeLegislatorsPanel.Controls.Add(Me.messageLabel)
        Me.writeLegislatorsPanel.Controls.Add(Me.messageTextBox)
        Me.writeLegislatorsPanel.Controls.Add(Me.sendMessageButton)
        Me.writeLegislatorsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.writeLegislatorsPanel.Location = New System.Drawing.Point(0, 0)
        Me.writeLegislatorsPanel.Name = "writeLegislatorsPanel"
        Me.writeLegislatorsPanel.Size = New System.Drawing.Size(600, 520)
        Me.writeLegislatorsPanel.TabIndex = 5
        '
        'legislatorCheckList
        '
        Me.legislatorCheckList.AutoScroll = True
        Me.legislatorCheckList.Location = New System.Drawing.Point(0, 0)
        Me.legislatorCheckList.Name = "legislatorCheckList"
        Me.legislatorCheckList.Size = New System.Drawing.Size(600, 120)
        Me.legislatorCheckList.TabIndex = 0
        '
        'emailLabel
        '
        Me.emailLabel.Location = New System.Drawing.Point(3, 128)
        Me.emailLabel.Name = "emailLabel"
        Me.emailLabel.Size = New System.Drawing.Size(80, 20)
        Me.emailLabel.TabIndex = 1
        Me.emailLabel.Text = "Email:"
        '
        'emailTextBox
        '
        Me.emailTextBox.Location = New System.Drawing.Point(90, 125)
        Me.emailTextBox.Name = "emailTextBox"
        Me.emailTextBox.Size = New System.Drawing.Size(300, 20)
        Me.emailTextBox.TabIndex = 2
        '
        'subjectLabel
        '
        Me.subjectLabel.Location = New System.Drawing.Point(3, 154)
        Me.subjectLabel.Name = "subjectLabel"
        Me.subjectLabel.Size = New System.Drawing.Size(80, 20)
        Me.subjectLabel.TabIndex = 3
        Me.subjectLabel.Text = "Subject:"
        '
        'subjectTextBox
        '
        Me.subjectTextBox.Location = New System.Drawing.Point(90, 151)
        Me.subjectTextBox.Name = "subjectTextBox"
        Me.subjectTextBox.Size = New System.Drawing.Size(300, 20)
        Me.subjectTextBox.TabIndex = 4
        '
        'messageLabel
        '
        Me.messageLabel.Location = New System.Drawing.Point(3, 180)
        Me.messageLabel.Name = "messageLabel"
        Me.messageLabel.Size = New System.Drawing.Size(80, 20)
        Me.messageLabel.TabIndex = 5
        Me.messageLabel.Text = "Message:"
        '
        'messageTextBox
        '
        Me.messageTextBox.Multiline = True
        Me.messageTextBox.Location = New System.Drawing.Point(90, 177)
        Me.messageTextBox.Name = "messageTextBox"
        Me.messageTextBox.Size = New System.Drawing.Size(498, 200)
        Me.messageTextBox.TabIndex = 6
        '
        'sendMessageButton
        '
        Me.sendMessageButton.Location = New System.Drawing.Point(90, 385)
        Me.sendMessageButton.Name = "sendMessageButton"
        Me.sendMessageButton.Size = New System.Drawing.Size(75, 23)
        Me.sendMessageButton.TabIndex = 7
        Me.sendMessageButton.Text = "Send"
        '
        'lensesPanel
        '
        Me.lensesPanel.Controls.Add(Me.lensesList)
        Me.lensesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lensesPanel.Location = New System.Drawing.Point(0, 0)
        Me.lensesPanel.Name = "lensesPanel"
        Me.lensesPanel.Size = New System.Drawing.Size(600, 520)
        Me.lensesPanel.TabIndex = 6
        '
        'lensesList
        '
        Me.lensesList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lensesList.AutoScroll = True
        Me.lensesList.Location = New System.Drawing.Point(0, 0)
        Me.lensesList.Name = "lensesList"
        Me.lensesList.Size = New System.Drawing.Size(600, 520)
        Me.lensesList.TabIndex = 0
        '
        'settingsPanel
        '
        Me.settingsPanel.Controls.Add(Me.zipcodeLabel)
        Me.settingsPanel.Controls.Add(Me.zipcodeTextBox)
        Me.settingsPanel.Controls.Add(Me.stateLabel)
        Me.settingsPanel.Controls.Add(Me.stateTextBox)
        Me.settingsPanel.Controls.Add(Me.nicknameLabel)
        Me.settingsPanel.Controls.Add(Me.nicknameTextBox)
        Me.settingsPanel.Controls.Add(Me.saveSettingsButton)
        Me.settingsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.settingsPanel.Location = New System.Drawing.Point(0, 0)
        Me.settingsPanel.Name = "settingsPanel"
        Me.settingsPanel.Size = New System.Drawing.Size(600, 520)
        Me.settingsPanel.TabIndex = 7
        '
        'zipcodeLabel
        '
        Me.zipcodeLabel.Location = New System.Drawing.Point(3, 13)
        Me.zipcodeLabel.Name = "zipcodeLabel"
        Me.zipcodeLabel.Size = New System.Drawing.Size(80, 20)
        Me.zipcodeLabel.TabIndex = 0
        Me.zipcodeLabel.Text = "Zip Code:"
        '
        'zipcodeTextBox
        '
        Me.zipcodeTextBox.Location = New System.Drawing.Point(90, 10)
        Me.zipcodeTextBox.Name = "zipcodeTextBox"
        Me.zipcodeTextBox.Size = New System.Drawing.Size(150, 20)
        Me.zipcodeTextBox.TabIndex = 1
        '
        'stateLabel
        '
        Me.stateLabel.Location = New System.Drawing.Point(3, 39)
        Me.stateLabel.Name = "stateLabel"
        Me.stateLabel.Size = New System.Drawing.Size(80, 20)
        Me.stateLabel.TabIndex = 2
        Me.stateLabel.Text = "State:"
        '
        'stateTextBox
        '
        Me.stateTextBox.Location = New System.Drawing.Point(90, 36)
        Me.stateTextBox.Name = "stateTextBox"
        Me.stateTextBox.Size = New System.Drawing.Size(150, 20)
        Me.stateTextBox.TabIndex = 3
        '
        'nicknameLabel
        '
        Me.nicknameLabel.Location = New System.Drawing.Point(3, 65)
        Me.nicknameLabel.Name = "nicknameLabel"
        Me.nicknameLabel.Size = New System.Drawing.Size(80, 20)
        Me.nicknameLabel.TabIndex = 4
        Me.nicknameLabel.Text = "Nickname:"
        '
        'nicknameTextBox
        '
        Me.nicknameTextBox.Location = New System.Drawing.Point(90, 62)
        Me.nicknameTextBox.Name = "nicknameTextBox"
        Me.nicknameTextBox.Size = New System.Drawing.Size(150, 20)
        Me.nicknameTextBox.TabIndex = 5
        '
        'saveSettingsButton
        '
        Me.saveSettingsButton.Location = New System.Drawing.Point(90, 90)
        Me.saveSettingsButton.Name = "saveSettingsButton"
        Me.saveSettingsButton.Size = New System.Drawing.Size(75, 23)
        Me.saveSettingsButton.TabIndex = 6
        Me.saveSettingsButton.Text = "Save"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(600, 520)
        Me.Controls.Add(Me.voteNowPanel)
        Me.Controls.Add(Me.voteSummaryPanel)
        Me.Controls.Add(Me.legislatorDetailPanel)
        Me.Controls.Add(Me.approvalRatingsPanel)
        Me.Controls.Add(Me.commentsPanel)
        Me.Controls.Add(Me.writeLegislatorsPanel)
        Me.Controls.Add(Me.lensesPanel)
        Me.Controls.Add(Me.settingsPanel)
        Me.Menu = Me.mainMenu1
        Me.Name = "Form3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvvoZo"
        Me.voteNowPanel.ResumeLayout(False)
        Me.voteNowPanel.PerformLayout()
        Me.voteSummaryPanel.ResumeLayout(False)
        Me.voteSummaryPanel.PerformLayout()
        Me.legislatorDetailPanel.ResumeLayout(False)
        Me.legislatorDetailPanel.PerformLayout()
        Me.approvalRatingsPanel.ResumeLayout(False)
        Me.approvalRatingsPanel.PerformLayout()
        Me.commentsPanel.ResumeLayout(False)
        Me.commentsPanel.PerformLayout()
        Me.writeLegislatorsPanel.ResumeLayout(False)
        Me.writeLegislatorsPanel.PerformLayout()
        Me.lensesPanel.ResumeLayout(False)
        Me.lensesPanel.PerformLayout()
        Me.settingsPanel.ResumeLayout(False)
        Me.settingsPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents voteNowMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents voteSummaryMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents approvalRatingsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents writeLegislatorsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents lensesMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents settingsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents profileMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents addCustomIssueMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents voteNowPanel As System.Windows.Forms.Panel
    Friend WithEvents categoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents billProgressComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents sortByComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents showBillsButton As System.Windows.Forms.Button
    Friend WithEvents previousPageButton As System.Windows.Forms.Button
    Friend WithEvents nextPageButton As System.Windows.Forms.Button
    Friend WithEvents voteNowList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents voteSummaryPanel As System.Windows.Forms.Panel
    Friend WithEvents voteSummaryList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents legislatorDetailPanel As System.Windows.Forms.Panel
    Friend WithEvents repCommentsButton As System.Windows.Forms.Button
    Friend WithEvents legislatorDetailList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents approvalRatingsPanel As System.Windows.Forms.Panel
    Friend WithEvents approvalRatingsList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents commentsPanel As System.Windows.Forms.Panel
    Friend WithEvents previousCommentsButton As System.Windows.Forms.Button
    Friend WithEvents nextCommentsButton As System.Windows.Forms.Button
    Friend WithEvents friendsCommentsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents commentsList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents commentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents postCommentButton As System.Windows.Forms.Button
    Friend WithEvents writeLegislatorsPanel As System.Windows.Forms.Panel
    Friend WithEvents legislatorCheckList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents emailLabel As System.Windows.Forms.Label
    Friend WithEvents emailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents subjectLabel As System.Windows.Forms.Label
    Friend WithEvents subjectTextBox As System.Windows.Forms.TextBox
    Friend WithEvents messageLabel As System.Windows.Forms.Label
    Friend WithEvents messageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents sendMessageButton As System.Windows.Forms.Button
    Friend WithEvents lensesPanel As System.Windows.Forms.Panel
    Friend WithEvents lensesList As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents settingsPanel As System.Windows.Forms.Panel
    Friend WithEvents zipcodeLabel As System.Windows.Forms.Label
    Friend WithEvents zipcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents stateLabel As System.Windows.Forms.Label
    Friend WithEvents stateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents nicknameLabel As System.Windows.Forms.Label
    Friend WithEvents nicknameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents saveSettingsButton As System.Windows.Forms.Button

End Class
