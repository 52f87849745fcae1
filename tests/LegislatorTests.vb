Imports System.Drawing
Imports EvvoZo_Windows
Imports EvvoZo_Windows.My.Resources

'The vote summary, a legislator's record, approval ratings, writing to legislators.
Public Class LegislatorTests

    ''' <summary>
    ''' Clicks one bill's answer button in the vote-now list, matched on both the vote issue id and
    ''' the button text such as "Yes". VB's And evaluates both sides of every button. First throws
    ''' when no button matches.
    ''' </summary>
    Private Shared Sub Vote(ByVal main As Form3, ByVal voteissueid As String, ByVal answer As String)
        main.voteNowList.Controls.OfType(Of VoteIssueIDButton)().First(Function(b) b.voteissueid = voteissueid And b.Text = answer).PerformClick()
    End Sub

    ''' <summary>
    ''' After a vote on bill 1, showing the summary again must reflect the new vote. The
    ''' legislators' counts change, their pictures are loaded, and needVoteSummaryUpdate ends up
    ''' cleared.
    ''' </summary>
    <Fact>
    Public Sub VoteSummaryIsDownloadedAgainAfterAVote()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.voteSummaryMenuItem.PerformClick()
                        ' Before any vote, all counts are zero. Contains needs only one row that
                        ' matches.
                        Assert.Contains("Agree: 0   Disagree: 0   Skipped: 0   Total: 0   Percent Agree: 0%", Session.Texts(main.voteSummaryList))
                        main.voteNowMenuItem.PerformClick()
                        Vote(main, "1", "Yes")
                        main.voteSummaryMenuItem.PerformClick()
                        Dim summary = Session.Texts(main.voteSummaryList)
                        ' Each legislator's figure row comes right after their name row, so
                        ' IndexOf(name) + 1 selects it. The single "Yes" vote gives one legislator
                        ' 1 agree of 1, shown as 100%, and the other 1 disagree of 1, shown as 0%.
                        Assert.Equal("Agree: 1   Disagree: 0   Skipped: 0   Total: 1   Percent Agree: 100%", summary(summary.IndexOf("Sen. Anna Fields") + 1))
                        Assert.Equal("Agree: 0   Disagree: 1   Skipped: 0   Total: 1   Percent Agree: 0%", summary(summary.IndexOf("Sen. Mark Brooks") + 1))
                        ' Exactly three picture boxes must hold an image, which matches the three
                        ' legislators the loading test expects for this account.
                        Assert.Equal(3, main.voteSummaryList.Controls.OfType(Of PictureBox)().Where(Function(p) p.Image IsNot Nothing).Count())
                        ' needVoteSummaryUpdate is module-level state. It must be False once the
                        ' summary has been downloaded and shown again.
                        Assert.False(needVoteSummaryUpdate)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Opening a legislator's details must list their social handle, their record on the last three
    ''' bills and, for 300011, a donate link that carries their id. 300012 gets no donate link, and
    ''' currentLegislator must follow the last legislator opened.
    ''' </summary>
    <Fact>
    Public Sub DetailsShowTheVotingRecordAndADonateLinkWhereAllowed()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.voteSummaryMenuItem.PerformClick()
                        main.voteSummaryList.Controls.OfType(Of LegislatorDetailButton)().First(Function(b) b.govtrackid = "300011").PerformClick()
                        Dim details = Session.Texts(main.legislatorDetailList)
                        Assert.Contains("Twitter: annafields", details)
                        ' Skip(Count - 3) takes the last three lines, which are the voting record,
                        ' in bill order.
                        Assert.Equal({"Small Business Tax Credit: yes", "Rural Clinics Act: no", "Clean Rivers Act: yes"}, details.Skip(details.Count - 3))
                        Dim donate As URLButton = main.legislatorDetailList.Controls.OfType(Of URLButton)().Single()
                        ' Only the fixed start and the repid ending are checked, so the query
                        ' parameters in between may vary.
                        Assert.StartsWith("https://www.vvserver.example/mobiledevicesv16/donate.php?", donate.URLToOpen)
                        Assert.EndsWith("&repid=300011", donate.URLToOpen)

                        ' The detail buttons live in the summary list, so the summary is shown
                        ' again before the second legislator is opened.
                        main.voteSummaryMenuItem.PerformClick()
                        main.voteSummaryList.Controls.OfType(Of LegislatorDetailButton)().First(Function(b) b.govtrackid = "300012").PerformClick()
                        Assert.Empty(main.legislatorDetailList.Controls.OfType(Of URLButton)())
                        Assert.Equal("300012", currentLegislator)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Each legislator has two ThumbButtons: index 0 is up and index 1 is down. A click stores
    ''' "approve" or "disapprove" under that govtrack id on the service and shows the checked image
    ''' on the chosen thumb.
    ''' </summary>
    <Fact>
    Public Sub ThumbClickStoresTheApprovalAndShowsTheCheckedThumb()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.approvalRatingsMenuItem.PerformClick()
                        Dim thumbs = Function(id As String) main.approvalRatingsList.Controls.OfType(Of ThumbButton)().Where(Function(t) t.govtrackid = id).ToArray()
                        ' The thumb image is compared with a resource image by one pixel at (5, 5)
                        ' rather than as objects. This assumes the four thumb images differ at
                        ' that pixel.
                        Dim shows = Function(thumb As ThumbButton, image As Bitmap) CType(thumb.Image, Bitmap).GetPixel(5, 5) = image.GetPixel(5, 5)
                        ' Before any click, the up thumb shows the unchecked image.
                        Assert.True(shows(thumbs("300011")(0), thumbupnocheck))

                        ' 400001 is the id the loading test expects for myPresident, so the
                        ' president is rated from the same list as the legislators.
                        thumbs("400001")(0).PerformClick()
                        thumbs("300011")(1).PerformClick()
                        Assert.Equal("approve", s.User("alice@example.com").approvals("400001"))
                        Assert.Equal("disapprove", s.User("alice@example.com").approvals("300011"))
                        Assert.True(shows(thumbs("400001")(0), thumbupcheck))
                        Assert.True(shows(thumbs("400001")(1), thumbdownnocheck))
                        ' After 300011 is disapproved, its up thumb stays unchecked while its down
                        ' thumb is checked, so each pair shows at most one choice.
                        Assert.True(shows(thumbs("300011")(0), thumbupnocheck))
                        Assert.True(shows(thumbs("300011")(1), thumbdowncheck))
                    End Sub)
    End Sub

    ''' <summary>
    ''' Checks every legislator except 300012 and sends. The service must receive one record with
    ''' fields joined by "|": the sender's email, the checked ids comma-joined in list order, the
    ''' email again, the subject and the body. The "&amp;" in the body must arrive unchanged.
    ''' </summary>
    <Fact>
    Public Sub MessageToTwoCheckedLegislatorsReachesTheService()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.writeLegislatorsMenuItem.PerformClick()
                        For Each legislatorcheck In main.legislatorCheckList.Controls.OfType(Of LegislatorCheckBox)().Where(Function(c) c.govtrackid <> "300012")
                            legislatorcheck.Checked = True
                        Next
                        main.subjectTextBox.Text = "Rivers"
                        main.messageTextBox.Text = "Please vote for clean rivers & lakes."
                        main.sendMessageButton.PerformClick()
                        Assert.Equal({"alice@example.com|300011,300013|alice@example.com|Rivers|Please vote for clean rivers & lakes."}, s.Server.messages)
                        Assert.Equal({"Your Message Has Been Sent!"}, s.Messages)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Two sends are refused: first with no legislator checked, then with one checked but an empty
    ''' subject. Both show the same message, and nothing reaches the service.
    ''' </summary>
    <Fact>
    Public Sub MessageWithAnEmptyFieldOrNoLegislatorIsNotSent()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.writeLegislatorsMenuItem.PerformClick()
                        main.subjectTextBox.Text = "Rivers"
                        main.messageTextBox.Text = "Please vote for clean rivers."
                        main.sendMessageButton.PerformClick()
                        main.legislatorCheckList.Controls.OfType(Of LegislatorCheckBox)().First().Checked = True
                        main.subjectTextBox.Text = ""
                        main.sendMessageButton.PerformClick()
                        Assert.Empty(s.Server.messages)
                        Assert.Equal(2, s.Messages.Where(Function(m) m = "Please check at least one legislator and fill in the email, subject and message.").Count())
                    End Sub)
    End Sub
End Class
