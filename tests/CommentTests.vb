Imports EvvoZo_Windows

'Read, page, post and flag the comments on a bill or a legislator.
Public Class CommentTests

    ''' <summary>
    ''' Logs in through Session.LogIn, then opens the comments of the bill whose vote issue id is
    ''' "1" by firing the link click on that bill's title label in the vote-now list. If no such
    ''' label is shown, First throws, so the test fails during setup rather than at a later
    ''' assertion. The caller gets the main window to keep driving.
    ''' </summary>
    Private Shared Function OpenBillComments(ByVal s As Session, ByVal email As String, ByVal password As String) As Form3
        Dim main As Form3 = s.LogIn(email, password)
        Session.ClickLink(main.voteNowList.Controls.OfType(Of IssueTitleLabel)().First(Function(t) t.voteissueid = "1"))
        Return main
    End Function

    ''' <summary>
    ''' Posts the way a user does: it fills the comment box and clicks the post button, so the same
    ''' checks and sending run as for a real click. Passing an empty string exercises the
    ''' empty-comment check.
    ''' </summary>
    Private Shared Sub Post(ByVal main As Form3, ByVal comment As String)
        main.commentTextBox.Text = comment
        main.postCommentButton.PerformClick()
    End Sub

    ''' <summary>
    ''' Keeps only the body of each comment label, which is the text after the first "): " that
    ''' closes the author-and-date prefix. For "Name (date): text" the position of "): " plus 3
    ''' lands on "text". A label without that separator gives IndexOf -1, so Substring starts at 2
    ''' and keeps all but the first two characters.
    ''' </summary>
    Private Shared Function Comments(ByVal main As Form3) As String()
        Return main.commentsList.Controls.OfType(Of Label)().Select(Function(l) l.Text.Substring(l.Text.IndexOf("): ") + 3)).ToArray()
    End Function

    ''' <summary>
    ''' Starts from the single seeded comment, posts five more, then checks the order, the paging
    ''' and the count of confirmations. Five new comments plus the seeded one make six, and the
    ''' expectations imply five per page, so the seeded comment moves to the second page.
    ''' </summary>
    <Fact>
    Public Sub PostedCommentsAreListedNewestFirstAndPaged()
        Session.Run(Sub(s)
                        Dim main As Form3 = OpenBillComments(s, "alice@example.com", "alice123")
                        ' The list also holds controls whose text is "Flag". They are filtered out
                        ' before comparing with the full text of the one seeded comment.
                        Assert.Equal({"Bob (2026-11-02): This credit will help my shop."}, Session.Texts(main.commentsList).Where(Function(t) t <> "Flag"))
                        For Each comment In {"one", "two", "three", "four", "five"}
                            Post(main, comment)
                        Next
                        Assert.Equal({"five", "four", "three", "two", "one"}, Comments(main))
                        ' Newest-first is checked a second way: the first control's text must
                        ' start with the logged-in user's name prefix, which shows the post was
                        ' attributed to that user.
                        Assert.StartsWith("Alice (", Session.Texts(main.commentsList)(0))
                        main.nextCommentsButton.PerformClick()
                        Assert.Equal({"This credit will help my shop."}, Comments(main))
                        ' Clicking previous twice from the second page must stop at page 0 and not
                        ' go below it. The module-level currentCommentPageNum is read directly to
                        ' check this.
                        main.previousCommentsButton.PerformClick()
                        main.previousCommentsButton.PerformClick()
                        Assert.Equal(0, currentCommentPageNum)
                        Assert.Equal(5, Comments(main).Length)
                        ' Each accepted post raises one confirmation box, and Session's timer
                        ' records its text in Messages, so five posts give exactly five
                        ' confirmations.
                        Assert.Equal(5, s.Messages.Where(Function(m) m = "Your comment has been sent!").Count())
                    End Sub)
    End Sub

    ''' <summary>
    ''' An empty comment must be refused with a message and never stored. The server's comment count
    ''' must stay at the seed's three.
    ''' </summary>
    <Fact>
    Public Sub EmptyCommentIsNotSent()
        Session.Run(Sub(s)
                        Dim main As Form3 = OpenBillComments(s, "alice@example.com", "alice123")
                        Post(main, "")
                        Assert.Equal({"Please enter a comment."}, s.Messages)
                        Assert.Equal(3, s.Server.comments.Count)
                    End Sub)
    End Sub

    ''' <summary>
    ''' For the first account, the friends filter is visible, and checking it limits the list to
    ''' friends-only comments. A post made while it is checked is stored as not global. The second
    ''' account never sees the filter.
    ''' </summary>
    <Fact>
    Public Sub FriendsFilterOfASyncedAccountListsAndPostsFriendsComments()
        Session.Run(Sub(s)
                        Dim main As Form3 = OpenBillComments(s, "alice@example.com", "alice123")
                        Assert.True(main.friendsCommentsCheckBox.Visible)
                        main.friendsCommentsCheckBox.Checked = True
                        Assert.Equal({"Only for friends: call your senator about this one."}, Comments(main))
                        Post(main, "see you there")
                        ' Last() is the most recently stored comment, so this reads the global
                        ' flag of the post just made.
                        Assert.False(s.Server.comments.Last().isglobal)
                        Assert.Equal({"see you there", "Only for friends: call your senator about this one."}, Comments(main))
                    End Sub)
        ' A second Session.Run brings a fresh service, settings folder and forms, so the second
        ' account's login does not inherit the first one's state.
        Session.Run(Sub(s)
                        Dim main As Form3 = OpenBillComments(s, "bob@example.com", "bob123")
                        Assert.False(main.friendsCommentsCheckBox.Visible)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Legislator comments are reached through the vote summary, that legislator's detail button
    ''' and then the rep comments button. A post made there must be stored with kind "rep" and the
    ''' legislator's id as its target.
    ''' </summary>
    <Fact>
    Public Sub LegislatorCommentsAreReadAndPostedFromTheDetails()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.voteSummaryMenuItem.PerformClick()
                        main.voteSummaryList.Controls.OfType(Of LegislatorDetailButton)().First(Function(b) b.govtrackid = "300011").PerformClick()
                        main.repCommentsButton.PerformClick()
                        Assert.Equal({"She answered my letter."}, Comments(main))
                        Post(main, "Thank you for the reply.")
                        ' Kind and target id are joined with a space so that one comparison checks
                        ' both.
                        Assert.Equal("rep 300011", s.Server.comments.Last().kind & " " & s.Server.comments.Last().targetid)
                        Assert.Equal({"Thank you for the reply.", "She answered my letter."}, Comments(main))
                    End Sub)
    End Sub

    ''' <summary>
    ''' The single flag button is clicked twice. The service must record the flagging user only
    ''' once, and the second click must answer that the flag already exists.
    ''' </summary>
    <Fact>
    Public Sub FlaggingACommentTwiceAnswersThatTheFlagExists()
        Session.Run(Sub(s)
                        Dim main As Form3 = OpenBillComments(s, "alice@example.com", "alice123")
                        ' Single throws unless exactly one flag button is listed, one per shown
                        ' comment.
                        main.commentsList.Controls.OfType(Of FlagCommentButton)().Single().PerformClick()
                        main.commentsList.Controls.OfType(Of FlagCommentButton)().Single().PerformClick()
                        Assert.Equal({"alice@example.com"}, s.Server.comments(0).flaggedby)
                        ' Only the opening sentence of the first answer is fixed by this test.
                        Assert.StartsWith("This comment has been flagged.", s.Messages(0))
                        Assert.Equal("You have already flagged this comment. Thank you!", s.Messages(1))
                    End Sub)
    End Sub
End Class
