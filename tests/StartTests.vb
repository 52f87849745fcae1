Imports System.IO
Imports System.Threading
Imports EvvoZo_Windows
Imports EvvoZo_Windows.My.MyProject

'Start, log in, create an account, log in again from the settings file,
'verification text, and the loading screen.
Public Class StartTests

    ''' <summary>
    ''' Starts the real executable under mono as a child process, with a saved settings file that
    ''' holds a plain-text password. It waits until the vote titles cache appears, the process exits
    ''' or the wait passes 30 seconds, then waits three seconds more. The program must still be
    ''' running at that point.
    ''' </summary>
    <Fact>
    Public Sub ExecutableWithSavedSettingsKeepsRunningAfterTheLoginWindowCloses()
        Session.Run(Sub(s)
                        'a settings file saved before the password was protected
                        File.WriteAllText(s.SettingsFile, "<vvsettings><user useremail=""alice@example.com"" password=""alice123"" /></vvsettings>")
                        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EvvoZoWindows.exe") & """")
                        info.UseShellExecute = False
                        ' With UseShellExecute False, the child inherits this process's
                        ' environment, including the XDG_CONFIG_HOME that Session set. Adding the
                        ' proxy sends its requests to this test's server.
                        info.EnvironmentVariables("http_proxy") = "http://127.0.0.1:" & s.Port & "/"
                        Using program As Process = Process.Start(info)
                            Dim waited As Integer = 0
                            ' VB's Or evaluates all three conditions on each pass. waited counts
                            ' only sleep time, so the timeout is approximate.
                            Do Until File.Exists(Path.Combine(s.ConfigFolder, "vvtitles.xml")) Or program.HasExited Or waited > 30000
                                Thread.Sleep(200)
                                waited += 200
                            Loop
                            ' The extra wait gives the program time to close its login window.
                            ' Still running after that is what the test requires.
                            Thread.Sleep(3000)
                            Dim running As Boolean = Not program.HasExited
                            ' The process is killed before the assertion, so the child ends
                            ' whether or not the assertion passes.
                            If running Then program.Kill()
                            Assert.True(running)
                        End Using
                    End Sub)
    End Sub

    ''' <summary>
    ''' A seeded login must show the main window with bills. The settings file must hold the email
    ''' but not the password text, and uniqueID must take the account's device pin.
    ''' </summary>
    <Fact>
    Public Sub LoginWithSeededAccountStoresSettingsAndOpensMainWindowWithBills()
        Session.Run(Sub(s)
                        Dim main As Form3 = s.LogIn("alice@example.com", "alice123")
                        Assert.True(main.Visible)
                        Assert.Contains("Small Business Tax Credit", Session.Texts(main.voteNowList))
                        Assert.Contains("alice@example.com", File.ReadAllText(s.SettingsFile))
                        Assert.DoesNotContain("alice123", File.ReadAllText(s.SettingsFile))
                        Assert.Equal("ALICE-DEVICE-PIN", uniqueID)
                    End Sub)
    End Sub

    ''' <summary>
    ''' The first click has no password and the second a wrong one. Each must show its message, no
    ''' settings file may be written, and only the login form may stay open.
    ''' </summary>
    <Fact>
    Public Sub LoginWithEmptyFieldOrWrongPasswordStaysOnLoginWithMessage()
        Session.Run(Sub(s)
                        Dim start As Form1 = Forms.Form1
                        start.Show()
                        start.emailVerfiedTextbox.Text = "alice@example.com"
                        start.loginAlreadyVerfiedButton.PerformClick()
                        start.passwordVerfiedTextbox.Text = "wrong"
                        start.loginAlreadyVerfiedButton.PerformClick()
                        Assert.Equal({"Error you must enter an email and password.", "Wrong Username and Password"}, s.Messages)
                        Assert.False(File.Exists(s.SettingsFile))
                        Assert.Equal(1, Application.OpenForms.Count)
                    End Sub)
    End Sub

    ''' <summary>
    ''' The email and password contain "+", "&amp;", a space and "#", and all must reach the service
    ''' unchanged. The new device pin becomes uniqueID, and myLegislators must hold the three
    ''' legislators for the given zip and state, in that order.
    ''' </summary>
    <Fact>
    Public Sub CreateAccountRegistersTheDeviceAndOpensMainWindow()
        Session.Run(Sub(s)
                        Dim start As Form1 = Forms.Form1
                        start.Show()
                        start.createLoginButton.PerformClick()
                        start.textEmail.Text = "carol+news@example.com"
                        start.textPassword.Text = "c&rol 1+#"
                        start.textZipcode.Text = "73301"
                        start.comboState.SelectedItem = "TX"
                        start.btnSubmit.PerformClick()
                        Assert.True(Forms.Form3.Visible)
                        Assert.Equal("TX", s.User("carol+news@example.com").state)
                        Assert.Equal("c&rol 1+#", s.User("carol+news@example.com").password)
                        Assert.Equal(s.User("carol+news@example.com").devicepin, uniqueID)
                        Assert.Equal({"Sen. Paul Reyes", "Sen. Ruth Dale", "Rep. Sam Keller"}, myLegislators.Cast(Of Legislator)().Select(Function(l) l.title & " " & l.senatorname))
                    End Sub)
    End Sub

    ''' <summary>
    ''' The first submit has no state and is refused with the fields message. The second uses a
    ''' taken email with another password and is refused as a wrong password. The stored password
    ''' stays the same, and no settings file is written.
    ''' </summary>
    <Fact>
    Public Sub CreateAccountWithEmptyFieldOrTakenEmailShowsMessage()
        Session.Run(Sub(s)
                        Dim start As Form1 = Forms.Form1
                        start.Show()
                        start.createLoginButton.PerformClick()
                        start.textEmail.Text = "alice@example.com"
                        start.textPassword.Text = "other"
                        start.textZipcode.Text = "43004"
                        start.btnSubmit.PerformClick()
                        start.comboState.SelectedItem = "OH"
                        start.btnSubmit.PerformClick()
                        Assert.Equal({"Error all fields must be filled.", "Error Wrong Password"}, s.Messages)
                        Assert.Equal("alice123", s.User("alice@example.com").password)
                        Assert.False(File.Exists(s.SettingsFile))
                    End Sub)
    End Sub

    ''' <summary>
    ''' StoreSettings writes the file, and clearing useremail and password leaves the file as the
    ''' only source of the credentials. Showing Form1 must then log in by itself, dispose Form1,
    ''' open the main window with bills and restore the nickname.
    ''' </summary>
    <Fact>
    Public Sub SavedSettingsLogInAgainWithoutTheLoginWindow()
        Session.Run(Sub(s)
                        VVComm.StoreSettings("alice@example.com", "alice123", "Ally")
                        useremail = Nothing
                        password = Nothing
                        Dim start As Form1 = Forms.Form1
                        start.Show()
                        Assert.True(start.IsDisposed)
                        Assert.True(Forms.Form3.Visible)
                        Assert.Contains("Clean Rivers Act", Session.Texts(Forms.Form3.voteNowList))
                        Assert.Equal("Ally", usernickname)
                    End Sub)
    End Sub

    ''' <summary>
    ''' A digits-only number sends the text, while the same number with dashes is refused with the
    ''' format message.
    ''' </summary>
    <Fact>
    Public Sub VerificationTextIsSentForDigitsOnly()
        Session.Run(Sub(s)
                        Dim start As Form1 = Forms.Form1
                        start.Show()
                        'Form1's own flow keeps this panel hidden
                        start.VerificationPanel.Show()
                        start.CellNumTextBox.Text = "6145550100"
                        start.GetVerificationButton.PerformClick()
                        start.CellNumTextBox.Text = "614-555-0100"
                        start.GetVerificationButton.PerformClick()
                        Assert.Equal({"Text Message Sent! This could take up to 10 minutes for your cell phone to receive. Please be patient.",
                                      "Cell Num Format Incorrect. Please only use numbers, no dashes."}, s.Messages)
                    End Sub)
    End Sub

    ''' <summary>
    ''' After login, the loading form must exist but be hidden. The module-level lists must hold the
    ''' seeded counts, the president's id, the categories in order and the account flags. The cache
    ''' file must list seven issue elements.
    ''' </summary>
    <Fact>
    Public Sub LoadingScreenFillsTheListsAndCachesTheVoteTitles()
        Session.Run(Sub(s)
                        s.LogIn("alice@example.com", "alice123")
                        Assert.True(Forms.Form2 IsNot Nothing AndAlso Not Forms.Form2.Visible)
                        Assert.Equal(3, myLegislators.Count)
                        Assert.All(myLegislators.Cast(Of Legislator)(), Sub(l) Assert.NotNull(l.repImage.Image))
                        Assert.Equal("400001", myPresident.govtrackid)
                        Assert.Equal(3, myApprovals.Count)
                        Assert.Equal(5, myBills.Count)
                        Assert.Equal({"Economy", "Environment", "Health"}, myCategories.Cast(Of VoteCategories)().Select(Function(c) c.category))
                        Assert.Equal(3, myLenses.Count)
                        Assert.True(fbsynced)
                        Assert.False(profileExists)
                        ' Seven cached titles against five bills means the cache covers more
                        ' issues than the current bill list.
                        Assert.Equal(7, Xml.Linq.XDocument.Load(Path.Combine(s.ConfigFolder, "vvtitles.xml")).Descendants("issue").Count())

                        'Titles already cached are not downloaded again
                        VVComm.DownloadVoteTitles()
                        Assert.Equal(7, myVoteTitles.Count)
                    End Sub)
    End Sub

    ''' <summary>
    ''' A saved wrong password must delete the settings file. The two messages must appear in this
    ''' order, and no form may be left visible.
    ''' </summary>
    <Fact>
    Public Sub WrongSavedPasswordDeletesTheSettingsAndExits()
        Session.Run(Sub(s)
                        VVComm.StoreSettings("alice@example.com", "changed", Nothing)
                        Forms.Form1.Show()
                        Assert.False(File.Exists(s.SettingsFile))
                        Assert.Equal({"Wrong Username and Password", "Error Wrong Password"}, s.Messages)
                        Assert.All(Application.OpenForms.Cast(Of Form)(), Sub(f) Assert.False(f.Visible))
                    End Sub)
    End Sub
End Class
