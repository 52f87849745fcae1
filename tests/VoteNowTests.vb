Imports EvvoZo_Windows
Imports EvvoZo_Windows.My.MyProject

'List, filter and page the bills, vote, state tallies, links, custom issues.
Public Class VoteNowTests

    ''' <summary>
    ''' Reads the caption of every IssueTitleLabel in voteNowList in control order, so the
    ''' assertions check both which bills are shown and their order on screen.
    ''' </summary>
    Private Shared Function Titles(ByVal main As Form3) As String()
        Return main.voteNowList.Controls.OfType(Of IssueTitleLabel)().Select(Function(t) t.Text).ToArray()
    End Function

    ''' <summary>
    ''' Picks the button that matches both the issue id and the caption, because each bill row has
    ''' several buttons with the same id. First throws if nothing matches, which fails the test.
    ''' </summary>
    Private Shared Function BillButton(ByVal main As Form3, ByVal voteissueid As String, ByVal text As String) As VoteIssueIDButton
        Return main.voteNowList.Controls.OfType(Of VoteIssueIDButton)().First(Function(b) b.voteissueid = voteissueid And b.Text = text)
    End Function

    <Fact>
    Public Sub CategoryFilterListsOnlyThatCategory()
        ' Session.Run supplies the session object s. LogIn returns the main form, and s also
        ' exposes stored users and the messages shown to the user.
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.categoryComboBox.SelectedItem = "Health"
                        ' Combo box choices only take effect when showBillsButton is clicked.
                        main.showBillsButton.PerformClick()
                        Assert.Equal({"Drug Price Review", "Rural Clinics Act"}, Titles(main))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ProgressAndSortChoicesAreApplied()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        ' Under the default choices the first page holds five bills. After
                        ' choosing "passed" and "newest", three remain, and Drug Price Review
                        ' moves to the front.
                        Assert.Equal({"Clean Rivers Act", "Small Business Tax Credit", "Highway Repair Fund", "Solar Power Grants", "Drug Price Review"}, Titles(main))
                        main.billProgressComboBox.SelectedItem = "passed"
                        main.sortByComboBox.SelectedItem = "newest"
                        main.showBillsButton.PerformClick()
                        Assert.Equal({"Drug Price Review", "Clean Rivers Act", "Small Business Tax Credit"}, Titles(main))
                    End Sub)
    End Sub

    <Fact>
    Public Sub NextPageShowsTheFollowingBillsAndPreviousStopsAtTheFirst()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        ' The second page shows the two remaining bills, so the default listing
                        ' spans seven bills: five on page one and two on page two.
                        main.nextPageButton.PerformClick()
                        Assert.Equal({"Minimum Wage Increase", "Rural Clinics Act"}, Titles(main))
                        main.previousPageButton.PerformClick()
                        ' The second Previous click happens while already on the first page. Both
                        ' page counters must stay at 0 rather than go negative, and the full first
                        ' page of five must return.
                        main.previousPageButton.PerformClick()
                        Assert.Equal(0, currentUnansweredPageNum)
                        Assert.Equal(0, currentAnsweredPageNum)
                        Assert.Equal(5, Titles(main).Length)
                    End Sub)
    End Sub

    <Fact>
    Public Sub VotingMarksTheBillAnsweredAndReachesTheService()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        ' Voting No on issue 5 stores the lowercase value "no" under the key "5"
                        ' in the user's votes.
                        BillButton(main, "5", "No").PerformClick()
                        Assert.Equal("no", s.User("alice@example.com").votes("5"))
                        ' After the vote, that bill's row reads year, category and "answered",
                        ' separated by three spaces.
                        Assert.Contains("2011   Health   answered", Session.Texts(main.voteNowList))
                        ' needVoteSummaryUpdate is shared state that the vote sets, so the vote
                        ' summary is rebuilt on its next use.
                        Assert.True(needVoteSummaryUpdate)
                        Assert.StartsWith("Your Senators Have Been Updated.", s.Messages.Single())
                    End Sub)
    End Sub

    <Fact>
    Public Sub StateResultsListTheStatesThatVoted()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        BillButton(main, "1", "No").PerformClick()
                        ' Clearing the messages drops the vote confirmation, so Single sees only
                        ' the state results message.
                        s.Messages.Clear()
                        BillButton(main, "1", "State Results").PerformClick()
                        ' Each state line has the form "code: yes yes / no no" and ends with
                        ' vbNewLine, the last line included. OH is listed before TX.
                        Assert.Equal("OH: 0 yes / 1 no" & vbNewLine & "TX: 1 yes / 0 no" & vbNewLine, s.Messages.Single())
                    End Sub)
    End Sub

    <Fact>
    Public Sub LinkButtonsCarryTheSetLinksOfTheBillAndItsLenses()
        Session.Run(Sub(s)
                        'Bob follows Green Watch, which comments on the Clean Rivers Act
                        Dim main As Form3 = s.LogIn("bob@example.com", "bob123")
                        ' Joining each caption and URL into one string lets a single Contains
                        ' check both at once.
                        Dim links = main.voteNowList.Controls.OfType(Of URLButton)().Select(Function(b) b.Text & " " & b.URLToOpen).ToList()
                        Assert.Contains("Bill Text http://bills.example/111/h101", links)
                        Assert.Contains("Fox News http://news1.example/h101", links)
                        Assert.Contains("ABC News http://news3.example/h101", links)
                        Assert.Contains("CNN http://news2.example/h303", links)
                        ' Only one CNN button exists across the whole list, and it is the one
                        ' pointing at h303.
                        Assert.Equal(1, links.Where(Function(l) l.StartsWith("CNN")).Count())
                        ' A lens comment is shown as the lens name, a colon, then its text.
                        Assert.Contains("Green Watch: Green Watch supports this bill.", Session.Texts(main.voteNowList))
                        Assert.Contains("More Info http://greenwatch.example/h303", links)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AddedCustomIssueIsListed()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        ' The menu item opens Form4, which is reached afterwards through its
                        ' default instance.
                        main.addCustomIssueMenuItem.PerformClick()
                        Forms.Form4.sessionComboBox.SelectedItem = "111"
                        Forms.Form4.billOriginationComboBox.SelectedItem = "House"
                        Forms.Form4.billNumberTextBox.Text = "808"
                        ' Session 111, House, number 808 resolves to School Lunch Standards. It is
                        ' stored as custom issue id "8", not as the bill number.
                        Forms.Form4.addCustomIssueNowButton.PerformClick()
                        Assert.Contains("School Lunch Standards", Titles(main))
                        Assert.Equal({"8"}, s.User("alice@example.com").customissues)
                    End Sub)
    End Sub

    <Fact>
    Public Sub CustomIssueWithEmptyFieldOrUnknownOrGlobalBillLeavesTheList()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.addCustomIssueMenuItem.PerformClick()
                        Dim add As Form4 = Forms.Form4
                        add.sessionComboBox.SelectedItem = "111"
                        add.billNumberTextBox.Text = "808"
                        ' Origination is still unset on this first click, which produces the "fill
                        ' out all fields" message.
                        add.addCustomIssueNowButton.PerformClick()
                        add.billOriginationComboBox.SelectedItem = "Senate"
                        ' Senate 808 finds no bill, so the not-found message is shown.
                        add.addCustomIssueNowButton.PerformClick()
                        add.billOriginationComboBox.SelectedItem = "House"
                        add.billNumberTextBox.Text = "101"
                        ' House 101 is already open to all users, so it is refused as a custom
                        ' issue.
                        add.addCustomIssueNowButton.PerformClick()
                        Assert.Equal({"Please make sure all fields are filled out.",
                                      "Error, we could not find this bill in our database. Please make sure the values are correct.",
                                      "Error, this issue is already available to all users to vote on!"}, s.Messages)
                        ' None of the three attempts adds a custom issue, and the list stays at
                        ' five bills.
                        Assert.Empty(s.User("alice@example.com").customissues)
                        Assert.Equal(5, Titles(main).Length)
                    End Sub)
    End Sub
End Class
