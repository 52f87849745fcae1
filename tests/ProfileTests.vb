Imports System.IO
Imports EvvoZo_Windows
Imports EvvoZo_Windows.My.MyProject

'Lenses, settings and the profile.
Public Class ProfileTests

    ''' <summary>
    ''' All three lenses start unsubscribed, and two of them offer a donate link. Subscribing to the
    ''' first stores "GREEN" on the service and adds that lens's note to the bills. Unsubscribing
    ''' clears the subscription and every bill's LensArray.
    ''' </summary>
    <Fact>
    Public Sub SubscribingToALensAddsItsNotesToTheBills()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.lensesMenuItem.PerformClick()
                        ' Matches both "Subscribe" and "Unsubscribe" by their shared ending. The
                        ' function is called again after each click so that it reads the buttons'
                        ' current texts.
                        Dim subscribe = Function() main.lensesList.Controls.OfType(Of Button)().Where(Function(b) b.Text.EndsWith("ubscribe")).ToArray()
                        Assert.Equal({"Subscribe", "Subscribe", "Subscribe"}, subscribe().Select(Function(b) b.Text))
                        Assert.Equal(2, main.lensesList.Controls.OfType(Of URLButton)().Where(Function(b) b.Text = "Donate").Count())
                        subscribe()(0).PerformClick()
                        Assert.Equal({"Unsubscribe", "Subscribe", "Subscribe"}, subscribe().Select(Function(b) b.Text))
                        Assert.Equal({"GREEN"}, s.User("alice@example.com").subscriptions)
                        ' Back on the vote-now list, the note appears as "lens name: note" among
                        ' the bill texts.
                        main.voteNowMenuItem.PerformClick()
                        Assert.Contains("Green Watch: Green Watch supports this bill.", Session.Texts(main.voteNowList))

                        main.lensesMenuItem.PerformClick()
                        subscribe()(0).PerformClick()
                        Assert.Empty(s.User("alice@example.com").subscriptions)
                        ' myBills holds VoteIssue objects. After unsubscribing, none of them may
                        ' keep a lens entry.
                        Assert.All(myBills.Cast(Of VoteIssue)(), Sub(b) Assert.Empty(b.LensArray))
                    End Sub)
    End Sub

    ''' <summary>
    ''' Only the zip code and nickname boxes are filled. The service's user must show the new zip,
    ''' the state and the nickname, and the nickname must also be written to the settings file.
    ''' </summary>
    <Fact>
    Public Sub SettingsChangeOnlyTheFilledBoxesAndSaveTheNickname()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        main.settingsMenuItem.PerformClick()
                        main.zipcodeTextBox.Text = "43210"
                        main.nicknameTextBox.Text = "Ally"
                        main.saveSettingsButton.PerformClick()
                        ' Joining three fields with spaces lets one comparison check all of them.
                        Assert.Equal("43210 OH Ally", s.User("alice@example.com").zipcode & " " & s.User("alice@example.com").state & " " & s.User("alice@example.com").nickname)
                        ' The attribute is searched for as plain text; in VB, doubled quotes stand
                        ' for one quote mark.
                        Assert.Contains("nickname=""Ally""", File.ReadAllText(s.SettingsFile))
                        Assert.Equal({"Your Settings have been updated."}, s.Messages)
                    End Sub)
    End Sub

    ''' <summary>
    ''' The loading test expects profileExists to be False for this account, and this test expects
    ''' the profile form to be open after login. Each combo box choice must be sent as its code, for
    ''' example "Green Party" as "gp", while the gender, voted-last and text fields are sent as
    ''' entered.
    ''' </summary>
    <Fact>
    Public Sub ProfileAskedForAtOpeningSendsEachChoicesCode()
        Session.Run(Sub(s)
                        s.LogIn("alice@example.com", "alice123")
                        Dim profile As Form5 = Forms.Form5
                        Assert.True(profile.Visible)
                        profile.nameTextBox.Text = "Alice Smith"
                        profile.birthYearTextBox.Text = "1980"
                        profile.genderComboBox.SelectedItem = "Female"
                        profile.partyComboBox.SelectedItem = "Green Party"
                        profile.raceComboBox.SelectedItem = "Native Hawaiian or Pacific Islander"
                        profile.educationComboBox.SelectedItem = "Masters Degree"
                        profile.votedLastComboBox.SelectedItem = "Yes"
                        profile.submitButton.PerformClick()
                        ' profile maps each field name to the value the service received.
                        Dim sent = s.User("alice@example.com").profile
                        Assert.Equal({"gp", "hawaiin", "md", "Female", "Yes", "Alice Smith", "1980"},
                                     {sent("politicalparty"), sent("race"), sent("education"), sent("sex"), sent("votedlast"), sent("name"), sent("birthyear")})
                        ' Submitting hides the form, and the profile menu item must show it again.
                        Assert.False(profile.Visible)
                        Forms.Form3.profileMenuItem.PerformClick()
                        Assert.True(Forms.Form5.Visible)
                    End Sub)
    End Sub

    ''' <summary>
    ''' With party, race, education and voted-last left unset, submitting must send nothing, show
    ''' the required-fields message and leave the form open.
    ''' </summary>
    <Fact>
    Public Sub ProfileWithAMissingFieldIsNotSent()
        Session.Run(Sub(s)
                        s.LogIn("alice@example.com", "alice123")
                        Dim profile As Form5 = Forms.Form5
                        profile.nameTextBox.Text = "Alice Smith"
                        profile.birthYearTextBox.Text = "1980"
                        profile.genderComboBox.SelectedItem = "Female"
                        profile.submitButton.PerformClick()
                        ' Profile is still Nothing on the service, so no submission arrived.
                        Assert.Null(s.User("alice@example.com").profile)
                        Assert.Equal({"Error, all fields are required. Please fill out each field and press submit. Thank you!"}, s.Messages)
                        Assert.True(profile.Visible)
                    End Sub)
    End Sub
End Class
