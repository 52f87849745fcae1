Imports System.Xml
Imports System.IO

Public Class Form1
    Private Sub textEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textEmail.TextChanged

    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        'Get the items from the textfields
        Dim email As String = Me.textEmail.Text
        Dim password As String = Me.textPassword.Text
        Dim zipcode As String = Me.textZipcode.Text
        Dim state As String = Me.comboState.Text

        'Perform first check in creating a user account (checks to see textfields have items)
        If email.Length = 0 Or password.Length = 0 Or zipcode.Length = 0 Or state.Length = 0 Then
            MessageBox.Show("Error all fields must be filled.")
            Exit Sub
        End If

        'Call a thread to talk with the server
        VVComm.CreateUser(email, password, zipcode, state, Nothing)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'get file login information
        Dim mydocumentpath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        mydocumentpath &= "\vvsettings.xml"
        Dim vvfile As New System.IO.FileInfo(mydocumentpath)

        'determine if user setting file exists
        If vvfile.Exists Then
            Dim reader As XmlTextReader = Nothing
            Try
                reader = New XmlTextReader(mydocumentpath)
                'parse through Xml file
                While reader.Read
                    reader.MoveToContent()
                    Dim currNode As String = reader.Name
                    'Check to see if we are currently reading the "user" node
                    If currNode.Equals("user") = True Then
                        useremail = reader.GetAttribute("useremail")
                        password = reader.GetAttribute("password")
                        Try
                            password = System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(password), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
                        Catch ex As Exception
                            'a file saved before the password was protected holds it as typed
                        End Try
                        usernickname = reader.GetAttribute("nickname")
                    End If

                End While
            Catch ex As Exception
                'Nothing happens autologin failed
            Finally
                If Not (reader Is Nothing) Then reader.Close()
            End Try
            Form3.Show()
            Me.Close()
        Else
            'Setup combo box for states drop down menu
            ' Create an array of all the States
            Dim myarray() As String
            Dim state As String
            ReDim myarray(50)
            myarray(0) = "AL"
            myarray(1) = "AK"
            myarray(2) = "AZ"
            myarray(3) = "AR"
            myarray(4) = "CA"
            myarray(5) = "CO"
            myarray(6) = "CT"
            myarray(7) = "DE"
            myarray(8) = "DC"
            myarray(9) = "FL"
            myarray(10) = "GA"
            myarray(11) = "HI"
            myarray(12) = "ID"
            myarray(13) = "IL"
            myarray(14) = "IN"
            myarray(15) = "IA"
            myarray(16) = "KS"
            myarray(17) = "KY"
            myarray(18) = "LA"
            myarray(19) = "ME"
            myarray(20) = "MD"
            myarray(21) = "MA"
            myarray(22) = "MI"
            myarray(23) = "MN"
            myarray(24) = "MS"
            myarray(25) = "MO"
            myarray(26) = "MT"
            myarray(27) = "NE"
            myarray(28) = "NV"
            myarray(29) = "NH"
            myarray(30) = "NJ"
            myarray(31) = "NM"
            myarray(32) = "NY"
            myarray(33) = "NC"
            myarray(34) = "ND"
            myarray(35) = "OH"
            myarray(36) = "OK"
            myarray(37) = "OR"
            myarray(38) = "PA"
            myarray(39) = "RI"
            myarray(40) = "SC"
            myarray(41) = "SD"
            myarray(42) = "TN"
            myarray(43) = "TX"
            myarray(44) = "UT"
            myarray(45) = "VT"
            myarray(46) = "VA"
            myarray(47) = "WA"
            myarray(48) = "WV"
            myarray(49) = "WI"
            myarray(50) = "WY"
            'Add items to the combobox in the application for State
            'Items need to be CAPS (currently)
            For Each state In myarray
                comboState.Items.Add(state)
            Next

            'Start Panel to switch for login
            Me.alreadyVerifiedLoginPanel.Show()
            Me.VerificationPanel.Hide()
            Me.createUserPanel.Hide()
            Me.alreadyVerifiedLoginPanel.Location = New Point(50, 30)
            Me.VerificationPanel.Location = New Point(50, 30)
            Me.createUserPanel.Location = New Point(50, 30)
        End If
    End Sub

    Private Sub HaveCodeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HaveCodeButton.Click
        Me.VerificationPanel.Hide()
        Me.createUserPanel.Show()
    End Sub

    Private Sub GetVerificationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetVerificationButton.Click
        Dim cellnumber As String = Me.CellNumTextBox.Text
        'Call a thread to talk with the server
        VVComm.GetVerifyTxtMessage(cellnumber)
    End Sub

    Private Sub loginAlreadyVerfiedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loginAlreadyVerfiedButton.Click
        'Do a basic check first
        Dim uid As Integer = 0
        useremail = Me.emailVerfiedTextbox.Text
        password = Me.passwordVerfiedTextbox.Text

        If Me.emailVerfiedTextbox.Text.Length = 0 Or Me.passwordVerfiedTextbox.Text.Length = 0 Then
            MessageBox.Show("Error you must enter an email and password.")
            Exit Sub
        End If

        'If the login is basically good then check w/ the server
        uid = VVComm.GetUIDFromServer()
        If uid = 0 Then
            'Store file System Settings
            VVComm.StoreSettings(useremail, password, Nothing)
            Form3.Show()
        End If
    End Sub

    Private Sub createLoginButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles createLoginButton.Click
        'Close current panel
        Me.alreadyVerifiedLoginPanel.Hide()
        Me.VerificationPanel.Hide()
        Me.createUserPanel.Show()
    End Sub
End Class
