''' <summary>
''' Runs the main window: each screen is a panel whose FlowLayoutPanel list is cleared and refilled
''' from collections such as myBills, myLegislators, myApprovals, myComments and myLenses, then
''' revealed by ShowPanel, which hides the form's other top-level controls. Handlers call a VVComm
''' download before reading the collection it concerns. After a vote, approval, comment or
''' subscription change, they call the matching VVComm update before redrawing. Row buttons are
''' small subclasses that carry the id they act on (voteissueid, govtrackid, commentid, or a
''' LensInfo in Tag), so one handler serves every row by reading its sender. Page numbers, the
''' current bill and legislator, and the comment filter are kept in variables such as
''' currentLegislator and currentCommentPageNum, which the paging and comment handlers read and
''' reset.
''' </summary>
Public Class Form3

    'The category the Vote Now list shows, and whether the comments are a bill's or a legislator's
    Private voteNowFilter As String = "ALL"
    ''' <summary>
    ''' Only SHOW_BILL_COMMENTS or SHOW_REP_COMMENTS is ever assigned here; the comment render, post
    ''' and flag handlers branch on it.
    ''' </summary>
    Private commentScreen As Integer = SHOW_BILL_COMMENTS

    ''' <summary>
    ''' Order matters here: the category list is built from myCategories and the first render reads
    ''' myBills, so the download step runs first. The profile form opens last, on top of the
    ''' rendered list, and only when profileExists is False.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Form2 downloads everything while it shows the progress bar
        Form2.Show()
        Form2.Close()

        'Setup the filters of the Vote Now screen
        categoryComboBox.Items.Add("ALL")
        For Each thiscategory As VoteCategories In myCategories
            categoryComboBox.Items.Add(thiscategory.category)
        Next
        categoryComboBox.SelectedIndex = 0
        billProgressComboBox.SelectedIndex = 0
        sortByComboBox.SelectedIndex = 0
        ' Matches the "ALL" item just selected, so the first view shows every downloaded bill.
        RenderVoteNowPanel("ALL")

        If profileExists = False Then
            Form5.Show()
        End If
    End Sub

    ''' <summary>
    ''' Walks only Me.Controls and hides each one before showing the requested panel. Controls
    ''' nested inside the panels keep their own visibility.
    ''' </summary>
    Private Sub ShowPanel(ByVal screen As Panel)
        For Each thispanel As Control In Me.Controls
            thispanel.Hide()
        Next
        screen.Show()
    End Sub

    Private Sub AddLabel(ByVal list As FlowLayoutPanel, ByVal text As String)
        'A label as wide as the list takes a line of its own
        Dim itemlabel As New Label()
        itemlabel.Text = text
        itemlabel.AutoSize = True
        ' With AutoSize on and equal minimum and maximum widths, the width is pinned while the
        ' height (0 means no limit) grows to fit wrapped text. For example, a 400-pixel list gives
        ' 370-pixel labels.
        itemlabel.MinimumSize = New Size(list.Width - 30, 0)
        itemlabel.MaximumSize = New Size(list.Width - 30, 0)
        list.Controls.Add(itemlabel)
    End Sub

    ''' <summary>
    ''' Makes a new 50x50 box that shares the Image rather than adding the given PictureBox. A
    ''' WinForms control can have only one parent, so adding the original would move it out of its
    ''' current place.
    ''' </summary>
    Private Sub AddPicture(ByVal list As FlowLayoutPanel, ByVal picture As PictureBox)
        Dim repPicture As New PictureBox()
        repPicture.Image = picture.Image
        repPicture.Size = New Size(50, 50)
        list.Controls.Add(repPicture)
    End Sub

    ''' <summary>
    ''' Takes ButtonBase so every button subclass used here fits. The handler receives the button
    ''' itself as sender, which is how the click handlers read the id stored on it.
    ''' </summary>
    Private Sub AddButton(ByVal list As FlowLayoutPanel, ByVal newbutton As ButtonBase, ByVal text As String, ByVal handler As EventHandler)
        newbutton.Text = text
        newbutton.AutoSize = True
        AddHandler newbutton.Click, handler
        list.Controls.Add(newbutton)
    End Sub

    Private Sub AddURLButton(ByVal list As FlowLayoutPanel, ByVal text As String, ByVal url As String)
        ' A missing link (Nothing) adds no button at all. An empty string still produces a button.
        If url Is Nothing Then
            Exit Sub
        End If
        Dim linkbutton As New URLButton()
        linkbutton.URLToOpen = url
        AddButton(list, linkbutton, text, AddressOf URLButton_Click)
    End Sub

    Private Sub URLButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim pii As New ProcessStartInfo
        ' Needed to open a URL in the default browser.
        pii.UseShellExecute = True
        ' Opens the URL that was stored on the button when the row was rendered.
        pii.FileName = CType(sender, URLButton).URLToOpen
        Process.Start(pii)
    End Sub

    '----- Vote Now -----

    Public Sub RenderVoteNowPanel(ByVal filter As String)
        ' The filter is remembered so the menu item and the vote handler can redraw the same view
        ' without knowing the combo box state.
        voteNowFilter = filter
        voteNowList.Controls.Clear()
        For Each thisbill As VoteIssue In myBills
            ' Filtering is local over whatever myBills holds: "ALL" keeps every bill, and any
            ' other filter must equal the category text exactly.
            If filter = "ALL" Or thisbill.category = filter Then
                ' The title is a link label carrying the issue id; clicking it opens that bill's
                ' comments.
                Dim titlelabel As New IssueTitleLabel()
                titlelabel.voteissueid = thisbill.voteissueid
                titlelabel.Text = thisbill.votetitle
                titlelabel.AutoSize = True
                titlelabel.MinimumSize = New Size(voteNowList.Width - 30, 0)
                AddHandler titlelabel.LinkClicked, AddressOf IssueTitleLabel_LinkClicked
                voteNowList.Controls.Add(titlelabel)
                AddLabel(voteNowList, thisbill.voteyear & "   " & thisbill.category & "   " & thisbill.status)
                AddLabel(voteNowList, thisbill.issuedescription)
                AddLabel(voteNowList, thisbill.votehighlights)

                ' Yes and No share VoteButton_Click, which sends the lowercased button text as the
                ' answer ("Yes" becomes "yes").
                Dim yesbutton As New VoteIssueIDButton()
                yesbutton.voteissueid = thisbill.voteissueid
                AddButton(voteNowList, yesbutton, "Yes", AddressOf VoteButton_Click)
                Dim nobutton As New VoteIssueIDButton()
                nobutton.voteissueid = thisbill.voteissueid
                AddButton(voteNowList, nobutton, "No", AddressOf VoteButton_Click)
                Dim tallybutton As New VoteIssueIDButton()
                tallybutton.voteissueid = thisbill.voteissueid
                AddButton(voteNowList, tallybutton, "State Results", AddressOf StateResultsButton_Click)
                AddURLButton(voteNowList, "Bill Text", thisbill.billurl)
                AddURLButton(voteNowList, "Fox News", thisbill.foxnewsurl)
                AddURLButton(voteNowList, "CNN", thisbill.cnnnewsurl)
                AddURLButton(voteNowList, "ABC News", thisbill.abcnewsurl)

                ' Each lens note attached to the bill adds its owner's highlights, plus a More
                ' Info link when one exists.
                For Each thislens As LensInfo In thisbill.LensArray
                    AddLabel(voteNowList, thislens.lensownername & ": " & thislens.lenshighlights)
                    AddURLButton(voteNowList, "More Info", thislens.lensmoreinfolink)
                Next
            End If
        Next
        ShowPanel(voteNowPanel)
    End Sub

    ''' <summary>
    ''' Page numbers are not passed here. The Previous and Next handlers change the shared counters
    ''' before calling this method.
    ''' </summary>
    Private Sub DownloadBills()
        Dim category As String = Nothing
        ' "ALL" becomes Nothing, so no category is sent; progress and sort texts are passed as
        ' they appear in their combo boxes.
        If categoryComboBox.Text <> "ALL" Then
            category = categoryComboBox.Text
        End If
        VVComm.DownloadVoteInfo(billProgressComboBox.Text, sortByComboBox.Text, category)
    End Sub

    Private Sub voteNowMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles voteNowMenuItem.Click
        ' Redraws from the current myBills without downloading, using the last filter shown.
        RenderVoteNowPanel(voteNowFilter)
    End Sub

    Private Sub showBillsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles showBillsButton.Click
        ' Downloads with the current combo values, then renders with the same category text so the
        ' local filter agrees with the request.
        DownloadBills()
        RenderVoteNowPanel(categoryComboBox.Text)
    End Sub

    Private Sub previousPageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previousPageButton.Click
        ' Each counter is clamped at 0 on its own. For example, answered 1 and unanswered 0 become
        ' 0 and 0, and Previous on page 0 re-downloads the same page.
        If currentAnsweredPageNum > 0 Then
            currentAnsweredPageNum -= 1
        End If
        If currentUnansweredPageNum > 0 Then
            currentUnansweredPageNum -= 1
        End If
        DownloadBills()
        RenderVoteNowPanel(categoryComboBox.Text)
    End Sub

    Private Sub nextPageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextPageButton.Click
        ' No upper limit is checked here; both counters always advance together.
        currentAnsweredPageNum += 1
        currentUnansweredPageNum += 1
        DownloadBills()
        RenderVoteNowPanel(categoryComboBox.Text)
    End Sub

    Private Sub VoteButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim votebutton As VoteIssueIDButton = sender
        VVComm.ProcessUserVote(votebutton.voteissueid, votebutton.Text.ToLower(), Nothing)
        ' Legislator agreement figures depend on the user's votes, so the flag makes the next Vote
        ' Summary visit download them again.
        needVoteSummaryUpdate = True
        ' Redraws from the current myBills; no new bill download happens here.
        RenderVoteNowPanel(voteNowFilter)
    End Sub

    Private Sub StateResultsButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim tallybutton As VoteIssueIDButton = sender
        Dim results As String = ""
        ' The download runs first; the loop then reads myTallies. It builds one line per state,
        ' such as "CA: 3 yes / 1 no". With no tallies, the message box is empty.
        VVComm.DownloadStateVoteTally(tallybutton.voteissueid)
        For Each thistally As StateTally In myTallies
            results &= thistally.state & ": " & thistally.yesvotes & " yes / " & thistally.novotes & " no" & vbNewLine
        Next
        MessageBox.Show(results, "State Results")
    End Sub

    Private Sub addCustomIssueMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addCustomIssueMenuItem.Click
        Form4.Show()
    End Sub

    '----- Vote Summary and legislator details -----

    Private Sub voteSummaryMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles voteSummaryMenuItem.Click
        ' Legislator info and pictures are fetched again only after a vote has set the flag. When
        ' the flag is False, the lists already in memory are shown.
        If needVoteSummaryUpdate Then
            VVComm.DownloadRepInfo()
            VVComm.DownloadRepPictures()
            needVoteSummaryUpdate = False
        End If
        ' Each legislator gets a picture, a name line, a vote statistics line and a Details button
        ' carrying its govtrackid.
        voteSummaryList.Controls.Clear()
        For Each thislegislator As Legislator In myLegislators
            AddPicture(voteSummaryList, thislegislator.repImage)
            AddLabel(voteSummaryList, thislegislator.title & " " & thislegislator.senatorname)
            AddLabel(voteSummaryList, "Agree: " & thislegislator.agreecount & "   Disagree: " & thislegislator.disagreecount & "   Skipped: " & thislegislator.skippedvotes & _
                     "   Total: " & thislegislator.totalvotes & "   Percent Agree: " & thislegislator.percentagree & "%")
            Dim detailbutton As New LegislatorDetailButton()
            detailbutton.govtrackid = thislegislator.govtrackid
            AddButton(voteSummaryList, detailbutton, "Details", AddressOf LegislatorDetailButton_Click)
        Next
        ShowPanel(voteSummaryPanel)
    End Sub

    Private Sub LegislatorDetailButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' currentLegislator is also the target of legislator comments posted later, so choosing
        ' Details here decides where those comments go.
        currentLegislator = CType(sender, LegislatorDetailButton).govtrackid
        VVComm.DownloadRepVotingRecord(currentLegislator)
        legislatorDetailList.Controls.Clear()
        ' Linear search for the chosen legislator's header lines. The voting record below prints
        ' even if no legislator matches.
        For Each thislegislator As Legislator In myLegislators
            If thislegislator.govtrackid = currentLegislator Then
                AddLabel(legislatorDetailList, thislegislator.title & " " & thislegislator.senatorname)
                AddLabel(legislatorDetailList, "Twitter: " & thislegislator.twitterid)
                AddLabel(legislatorDetailList, "Agreed with you on: " & thislegislator.agreedissues)
                AddLabel(legislatorDetailList, "Disagreed with you on: " & thislegislator.disagreedissues)
                ' Only the exact string "yes" enables the Donate button.
                If thislegislator.donateallowed = "yes" Then
                    AddURLButton(legislatorDetailList, "Donate", VVComm.GetDonateUrlString("donate.php", Nothing, currentLegislator, Nothing))
                End If
            End If
        Next
        ' myVoteRecords is read after the DownloadRepVotingRecord call above.
        For Each thisrecord As VoteRecord In myVoteRecords
            AddLabel(legislatorDetailList, thisrecord.votetitle & ": " & thisrecord.votecast)
        Next
        ShowPanel(legislatorDetailPanel)
    End Sub

    '----- Approval Ratings -----

    Private Sub approvalRatingsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles approvalRatingsMenuItem.Click
        RenderApprovalRatingsPanel()
    End Sub

    ''' <summary>
    ''' Reads myPresident and myApprovals as they stand, with no download. The president row comes
    ''' first, followed by one row per approval.
    ''' </summary>
    Private Sub RenderApprovalRatingsPanel()
        approvalRatingsList.Controls.Clear()
        AddPicture(approvalRatingsList, myPresident.repImage)
        AddLabel(approvalRatingsList, "President (@" & myPresident.twitterid & "): " & myPresident.approvepercent & "% approve, " & myPresident.totalapprovevotes & " votes")
        AddThumbs(myPresident.govtrackid, myPresident.uservote)
        For Each thisapproval As LegislatorApproval In myApprovals
            ' Each approval is joined to its legislator by govtrackid to get the picture and name.
            ' An approval with no matching legislator still gets its thumbs, but no picture or
            ' label.
            For Each thislegislator As Legislator In myLegislators
                If thislegislator.govtrackid = thisapproval.govtrackid Then
                    AddPicture(approvalRatingsList, thislegislator.repImage)
                    AddLabel(approvalRatingsList, thislegislator.title & " " & thislegislator.senatorname & ": " & thisapproval.percent & "% approve, " & thisapproval.approvecount & " votes")
                End If
            Next
            AddThumbs(thisapproval.govtrackid, thisapproval.uservote)
        Next
        ShowPanel(approvalRatingsPanel)
    End Sub

    ''' <summary>
    ''' Always adds two buttons, up then down. The checked image marks the user's current vote, and
    ''' any other value, including empty, shows both unchecked.
    ''' </summary>
    Private Sub AddThumbs(ByVal govtrackid As String, ByVal uservote As String)
        If uservote = "approve" Then
            AddThumb(govtrackid, False, My.Resources.thumbupcheck)
        Else
            AddThumb(govtrackid, False, My.Resources.thumbupnocheck)
        End If
        If uservote = "disapprove" Then
            AddThumb(govtrackid, True, My.Resources.thumbdowncheck)
        Else
            AddThumb(govtrackid, True, My.Resources.thumbdownnocheck)
        End If
    End Sub

    Private Sub AddThumb(ByVal govtrackid As String, ByVal thumbdown As Boolean, ByVal image As Bitmap)
        Dim thumb As New ThumbButton()
        thumb.govtrackid = govtrackid
        thumb.thumbdown = thumbdown
        thumb.Image = image
        ' Empty text, so only the thumb image shows.
        AddButton(approvalRatingsList, thumb, "", AddressOf ThumbButton_Click)
    End Sub

    Private Sub ThumbButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim thumb As ThumbButton = sender
        ' The down thumb sends "disapprove" and the up thumb sends "approve". Clicking the thumb
        ' that is already checked sends the same answer again.
        If thumb.thumbdown Then
            VVComm.UpdateTrueApproval(thumb.govtrackid, "disapprove")
        Else
            VVComm.UpdateTrueApproval(thumb.govtrackid, "approve")
        End If
        RenderApprovalRatingsPanel()
    End Sub

    '----- Comments -----

    Private Sub IssueTitleLabel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        ' Switches to this bill's comments and restarts at page 0, so the page number from another
        ' bill or legislator is not carried over.
        currentVoteIssueID = CType(sender, IssueTitleLabel).voteissueid
        commentScreen = SHOW_BILL_COMMENTS
        currentCommentPageNum = 0
        RenderCommentsPanel()
    End Sub

    Private Sub repCommentsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles repCommentsButton.Click
        ' Shows comments for currentLegislator, the one last opened with Details.
        commentScreen = SHOW_REP_COMMENTS
        currentCommentPageNum = 0
        RenderCommentsPanel()
    End Sub

    Private Sub RenderCommentsPanel()
        If commentScreen = SHOW_BILL_COMMENTS Then
            ' The current page is passed along; the first argument is always Nothing here.
            VVComm.DownloadBillFacebookComments(Nothing, currentCommentPageNum)
        Else
            VVComm.DownloadRepFacebookComments(Nothing, currentCommentPageNum)
        End If
        ' The friends-only filter is offered only when fbsynced is True.
        friendsCommentsCheckBox.Visible = fbsynced
        commentsList.Controls.Clear()
        For Each thiscomment As FriendComment In myComments
            AddLabel(commentsList, thiscomment.username & " (" & thiscomment.commentdate & "): " & thiscomment.comment)
            Dim flagbutton As New FlagCommentButton()
            flagbutton.commentid = thiscomment.commentid
            AddButton(commentsList, flagbutton, "Flag", AddressOf FlagCommentButton_Click)
        Next
        ShowPanel(commentsPanel)
    End Sub

    Private Sub previousCommentsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previousCommentsButton.Click
        ' Clamped at 0, like the bill paging.
        If currentCommentPageNum > 0 Then
            currentCommentPageNum -= 1
        End If
        RenderCommentsPanel()
    End Sub

    Private Sub nextCommentsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextCommentsButton.Click
        currentCommentPageNum += 1
        RenderCommentsPanel()
    End Sub

    Private Sub friendsCommentsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles friendsCommentsCheckBox.CheckedChanged
        ' A new filter changes which comments are listed, so paging restarts at 0.
        If friendsCommentsCheckBox.Checked Then
            currentCommentFilter = SHOW_FB_COMMENTS
        Else
            currentCommentFilter = SHOW_GLOBAL_COMMENTS
        End If
        currentCommentPageNum = 0
        RenderCommentsPanel()
    End Sub

    Private Sub postCommentButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles postCommentButton.Click
        ' An empty comment is refused before any call is made.
        If commentTextBox.Text = "" Then
            MessageBox.Show("Please enter a comment.")
            Exit Sub
        End If
        If commentScreen = SHOW_BILL_COMMENTS Then
            ' Bill mode sends the current issue id with Nothing for the legislator, and legislator
            ' mode does the reverse. The last argument is True when the global filter is selected.
            VVComm.SendMobileCommentMessage(Nothing, currentVoteIssueID, commentTextBox.Text, currentCommentFilter = SHOW_GLOBAL_COMMENTS)
        Else
            VVComm.SendMobileCommentMessage(currentLegislator, Nothing, commentTextBox.Text, currentCommentFilter = SHOW_GLOBAL_COMMENTS)
        End If
        ' The box is cleared and the current page is redrawn.
        commentTextBox.Text = ""
        RenderCommentsPanel()
    End Sub

    Private Sub FlagCommentButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The two flags are True for legislator and bill comments respectively; since
        ' commentScreen only ever holds one of the two constants, exactly one is True. The list is
        ' not redrawn afterward.
        VVComm.ProcessFlagReview(CType(sender, FlagCommentButton).commentid, commentScreen = SHOW_REP_COMMENTS, commentScreen = SHOW_BILL_COMMENTS)
    End Sub

    '----- Write Legislators -----

    Private Sub writeLegislatorsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles writeLegislatorsMenuItem.Click
        legislatorCheckList.Controls.Clear()
        ' One checkbox per legislator, each carrying its govtrackid. The email box is prefilled
        ' from useremail.
        For Each thislegislator As Legislator In myLegislators
            Dim legislatorcheck As New LegislatorCheckBox()
            legislatorcheck.govtrackid = thislegislator.govtrackid
            legislatorcheck.Text = thislegislator.title & " " & thislegislator.senatorname
            legislatorcheck.AutoSize = True
            legislatorCheckList.Controls.Add(legislatorcheck)
        Next
        emailTextBox.Text = useremail
        ShowPanel(writeLegislatorsPanel)
    End Sub

    Private Sub sendMessageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sendMessageButton.Click
        Dim govtrackids As New List(Of String)
        ' Every child of legislatorCheckList is a LegislatorCheckBox, since only those are added
        ' to it.
        For Each legislatorcheck As LegislatorCheckBox In legislatorCheckList.Controls
            If legislatorcheck.Checked Then
                govtrackids.Add(legislatorcheck.govtrackid)
            End If
        Next
        ' All four conditions must pass. Otherwise nothing is sent and the entered text stays in
        ' place.
        If govtrackids.Count = 0 Or emailTextBox.Text = "" Or subjectTextBox.Text = "" Or messageTextBox.Text = "" Then
            MessageBox.Show("Please check at least one legislator and fill in the email, subject and message.")
        Else
            ' Checked ids are sent as one comma-separated string; for example, ids X and Y become
            ' "X,Y".
            VVComm.SendLegislatorMessage(String.Join(",", govtrackids), emailTextBox.Text, subjectTextBox.Text, messageTextBox.Text)
        End If
    End Sub

    '----- Lenses -----

    Private Sub lensesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lensesMenuItem.Click
        RenderLensesPanel()
    End Sub

    Private Sub RenderLensesPanel()
        lensesList.Controls.Clear()
        For Each thislens As LensInfo In myLenses
            AddLabel(lensesList, thislens.lensownername & "   (featured: " & thislens.lensfeatured & ")")
            AddLabel(lensesList, thislens.lensownerdescription)
            AddURLButton(lensesList, "Website", thislens.lensownerwebsite)
            If thislens.lensdonateallowed = "yes" Then
                AddURLButton(lensesList, "Donate", VVComm.GetDonateUrlString("donate.php", Nothing, Nothing, thislens.lensownerid))
            End If
            Dim subscribebutton As New Button()
            ' The whole LensInfo rides in Tag so the click handler can read its code and current
            ' subscription state.
            subscribebutton.Tag = thislens
            If thislens.lenssubscribed = "yes" Then
                AddButton(lensesList, subscribebutton, "Unsubscribe", AddressOf SubscribeButton_Click)
            Else
                AddButton(lensesList, subscribebutton, "Subscribe", AddressOf SubscribeButton_Click)
            End If
        Next
        ShowPanel(lensesPanel)
    End Sub

    Private Sub SubscribeButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim thislens As LensInfo = CType(sender, Button).Tag
        ' Requests the opposite of the current state, so a lens marked "yes" is unsubscribed. Only
        ' a return of 1 refreshes anything; any other result leaves the screen as it was.
        If VVComm.ChangeLensSubscriptionSettings(thislens.lenscode, thislens.lenssubscribed <> "yes") = 1 Then
            'The bills carry the notes of the subscribed lenses
            VVComm.DownloadLensInfo()
            DownloadBills()
            RenderLensesPanel()
        End If
    End Sub

    '----- Settings and Profile -----

    Private Sub settingsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles settingsMenuItem.Click
        ShowPanel(settingsPanel)
    End Sub

    Private Sub saveSettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveSettingsButton.Click
        ' Empty boxes are passed as Nothing rather than as empty strings.
        Dim zipcode As String = Nothing
        Dim state As String = Nothing
        Dim nickname As String = Nothing
        If zipcodeTextBox.Text <> "" Then
            zipcode = zipcodeTextBox.Text
        End If
        If stateTextBox.Text <> "" Then
            state = stateTextBox.Text
        End If
        If nicknameTextBox.Text <> "" Then
            nickname = nicknameTextBox.Text
        End If
        VVComm.ChangeSettings(zipcode, state, nickname)
    End Sub

    Private Sub profileMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles profileMenuItem.Click
        Form5.Show()
    End Sub
End Class
