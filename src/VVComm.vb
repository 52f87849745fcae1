Imports System.Net
Imports System.Text
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Xml

Public Class VVComm

    ''' <summary>
    ''' Returns the identifier sent as devicepin on every request. When the shared uniqueID is still
    ''' unset, it derives one from two parts: the email argument, or the shared useremail when the
    ''' argument is Nothing, followed by the MAC address of the first network interface. That text
    ''' is MD5-hashed. The hash is returned but not stored, so each call hashes again until
    ''' GetUIDFromServer assigns uniqueID. From then on the server's value is returned and the
    ''' argument is ignored.
    ''' </summary>
    Public Shared Function GetDeviceUniqueID(ByVal email As String) As String
        'instead, we will create an ID from the combination of the email and the wifi mac address
        If uniqueID Is Nothing Then
            ' Only element 0 of the array GetAllNetworkInterfaces returns is used, so the ID
            ' depends on which adapter the system lists first. An empty array throws at the next
            ' line.
            Dim ni As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
            ' PhysicalAddress.ToString gives the hardware address as uppercase hex digits with no
            ' separators, for example twelve characters for a six-byte Ethernet address.
            Dim MacAddress As String = ni(0).GetPhysicalAddress().ToString

            ' The hash input is the email text immediately followed by the MAC text, with no
            ' separator between them.
            Dim MACHashString As String
            ' Most URL builders pass Nothing, so the stored login email is used. GetUrlString
            ' passes its own email argument instead. CreateUser relies on this, because useremail
            ' is only set after StoreSettings succeeds.
            If email Is Nothing Then
                MACHashString = useremail & MacAddress
            Else
                MACHashString = email & MacAddress
            End If


            Dim encoder As New UnicodeEncoding()
            Dim MACHashBytes() As Byte = encoder.GetBytes(MACHashString)

            Dim MD5 As New MD5CryptoServiceProvider()
            ' MD5 yields 16 bytes whatever the input length. BitConverter.ToString then renders
            ' them as 47 characters: sixteen uppercase hex pairs joined by dashes, such as
            ' "0A-1B-...". The server receives exactly that text as devicepin.
            Dim HashedMACBytes() As Byte = MD5.ComputeHash(MACHashBytes)


            'now we have a byte array, let's convert it to a big hex string like blackberries
            Return BitConverter.ToString(HashedMACBytes)
        Else
            ' A server-assigned ID always wins over the locally derived hash, whatever email is
            ' passed.
            Return uniqueID
        End If

    End Function

    ''' <summary>
    ''' Writes the shared myVoteTitles list to vvtitles.xml in the user's application-data folder,
    ''' one issue element per title, with voteissueid and votetitle attributes. DownloadVoteTitles
    ''' reads exactly these attribute names back and uses the numeric ids to ask the server only for
    ''' newer titles. Any failure shows the error and calls Application.Exit. The Object result is 0
    ''' in every case.
    ''' </summary>
    Public Shared Function StoreVoteTitles()
        Try
            Dim configpath As String
            Dim writer As XmlTextWriter
            Dim I As Integer
            Dim thistitle As VoteTitles

            ' ApplicationData resolves per Windows user, so each account keeps its own title
            ' cache.
            configpath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            configpath &= "\vvtitles.xml"

            ' Opening the writer creates or truncates the file, so the previous cache is replaced
            ' entirely by the list in memory. A UTF8Encoding built with no arguments writes no
            ' byte-order mark.
            writer = New XmlTextWriter(configpath, New System.Text.UTF8Encoding())

            'added indented formatting so it is easier to read
            writer.Formatting = Formatting.Indented
            ' Indentation only affects how the file looks. DownloadVoteTitles matches element
            ' names and attributes, so whitespace changes nothing on reload.
            writer.Indentation = 4

            ' WriteStartDocument emits the XML declaration. When reading back, MoveToContent skips
            ' it and the comment that follows.
            writer.WriteStartDocument()
            ' Write a comment.
            writer.WriteComment("Produced from EvvoZo")

            ' This three-argument overload takes prefix, local name and namespace, so the root is
            ' written as a prefixed element carrying an xmlns declaration. The reader looks only
            ' for elements named "issue", so the root itself is never matched.
            writer.WriteStartElement("vvtitles", "EvvoZoTitles", "http://vvserver.example/")


            ' Items are written in list order. After DownloadVoteTitles, that is the cached titles
            ' first, then the newly downloaded ones.
            For I = 0 To Module1.myVoteTitles.Count - 1
                ' The untyped ArrayList item is converted implicitly to VoteTitles, so any other
                ' object type in the list throws and ends up in the Catch.
                thistitle = Module1.myVoteTitles.Item(I)
                writer.WriteStartElement("issue")
                writer.WriteAttributeString("voteissueid", thistitle.voteissueid)
                writer.WriteAttributeString("votetitle", thistitle.votetitle)
                ' An element that has only attributes is closed in the short self-closing form, so
                ' a reader sees a single start node per issue.
                writer.WriteEndElement()

            Next

            ' Write the close tag for the root element.
            writer.WriteEndElement()
            ' Write the XML to file and close the writer.
            writer.WriteEndDocument()
            ' Flush and Close commit the buffered XML and release the file handle. The next
            ' StoreVoteTitles or DownloadVoteTitles needs that handle released to open the file.
            writer.Flush()
            writer.Close()
        Catch e As System.Exception
            MessageBox.Show("Error writing vote titles xml file.")
            ' Inside a Catch block, Err.Description holds the message of the caught exception.
            MessageBox.Show(Err.Description & vbNewLine)
            ' Application.Exit asks the message loops to close and then returns, so execution
            ' still reaches the Return below.
            Application.Exit()
        End Try
        ' The result carries no success information: it is 0 after both a normal write and a
        ' handled failure.
        Return 0
    End Function


    ''' <summary>
    ''' Saves the login to vvsettings.xml. Only after the file is written does it copy the email and
    ''' the plain password into the shared useremail and Module1.password, which the URL builders
    ''' fall back on. The file is rewritten whole, so calling without a nickname drops any nickname
    ''' stored earlier.
    ''' </summary>
    Public Shared Function StoreSettings(ByVal Email As String, ByVal Password As String, ByVal Nickname As String)
        Dim writer As XmlTextWriter
        Dim configpath As String

        Try
            configpath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            configpath &= "\vvsettings.xml"

            ' Like the title cache, this truncates the existing file, so only attributes written
            ' in this call survive.
            writer = New XmlTextWriter(configpath, New System.Text.UTF8Encoding())


            'added indented formatting so it is easier to read
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4

            writer.WriteStartDocument()
            ' Write a comment.
            writer.WriteComment("Produced from EvvoZo")

            ' The root gets prefix, local name and namespace, just as in the titles file. The
            ' single user element below holds all settings as attributes.
            writer.WriteStartElement("vvsettings", "EvvoZoSettings", "http://vvserver.example/")
            writer.WriteStartElement("user")

            writer.WriteAttributeString("useremail", Email)
            ' The password is converted to UTF-8 bytes, protected with DPAPI in CurrentUser scope
            ' with no extra entropy, then turned into Base64 text. The result uses only characters
            ' valid in an attribute. Reading it back takes the reverse steps (Base64 decode,
            ' ProtectedData.Unprotect with the same scope), which only the same Windows user
            ' account can perform.
            writer.WriteAttributeString("password", Convert.ToBase64String(ProtectedData.Protect(Encoding.UTF8.GetBytes(Password), Nothing, DataProtectionScope.CurrentUser)))

            ' The work is in the Else branch, so it runs only when a nickname was supplied. An
            ' empty string still counts as supplied and is written.
            If Nickname Is Nothing Then
            Else
                writer.WriteAttributeString("nickname", Nickname)
            End If

            writer.WriteEndElement()

            ' Write the close tag for the root element.
            writer.WriteEndElement()
            ' Write the XML to file and close the writer.
            writer.WriteEndDocument()
            writer.Flush()
            writer.Close()

            'set user email and password
            useremail = Email
            ' These assignments come after Close, so the shared values are only updated once the
            ' file has been written. A failure jumps to the Catch and leaves them as they were.
            Module1.password = Password
        Catch e As System.Exception
            ' A failure to save settings shuts the application down rather than continuing with
            ' stale credentials.
            MessageBox.Show("Error writing config xml file.")
            MessageBox.Show(Err.Description & vbNewLine)
            Application.Exit()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Builds the GET URL for adding a custom bill. Like the other builders it starts with the
    ''' server's mobile-device path, the script name, brand=xp, the device ID from
    ''' GetDeviceUniqueID(Nothing) and the URL-encoded password, using Module1.password when the
    ''' argument is Nothing. Session, bill type and bill number are appended only when not Nothing
    ''' and are not encoded, so they must already be URL-safe.
    ''' </summary>
    Public Shared Function GetAddCustomIssueUrlString(ByVal filetoget As String, ByVal password As String, ByVal sessionnumber As String, ByVal billtype As String, ByVal billnumber As String)
        Dim UrlString As String
        ' Passing Nothing makes the ID come from the shared useremail, unless uniqueID has already
        ' been set by the server.
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        If password Is Nothing Then
            ' URLEncode of a Nothing password returns Nothing, and concatenating Nothing adds no
            ' text, so the query ends with "&password=" and no value.
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        If sessionnumber Is Nothing Then
        Else
            ' Each optional pair is appended in a fixed order after the password, for example
            ' "&sessionnumber=...&billtype=...&billnumber=...".
            UrlString &= "&sessionnumber=" & sessionnumber
        End If
        If billtype Is Nothing Then
        Else
            UrlString &= "&billtype=" & billtype
        End If
        If billnumber Is Nothing Then
        Else
            UrlString &= "&billnumber=" & billnumber
        End If

        Return UrlString
    End Function

    ''' <summary>
    ''' Builds the URL used by ChangeLensSubscriptionSettings. The lens code is optional and
    ''' appended raw. requesttype is sent on every call: "subscribe" when the flag is True,
    ''' "unsubscribe" otherwise.
    ''' </summary>
    Public Shared Function GetLensSubscriptionUrlString(ByVal filetoget As String, ByVal password As String, ByVal lenscode As String, ByVal subscribe As Boolean)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        If lenscode Is Nothing Then
        Else
            UrlString &= "&lenscode=" & lenscode
        End If
        ' A Boolean can't be Nothing, so every request names an action and the server never has to
        ' guess one.
        If subscribe Then
            UrlString &= "&requesttype=" & "subscribe"
        Else
            UrlString &= "&requesttype=" & "unsubscribe"
        End If


        Return UrlString
    End Function


    ''' <summary>
    ''' Builds the settings URL. Zip code and state go in raw. Email and nickname pass through
    ''' URLEncode because they can contain spaces, "@" or other reserved characters; for example,
    ''' the nickname "Al B" is sent as "Al+B".
    ''' </summary>
    Public Shared Function GetSettingsUrlString(ByVal filetoget As String, ByVal password As String, ByVal zipcode As String, ByVal state As String, ByVal email As String, ByVal nickname As String)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        If zipcode Is Nothing Then
        Else
            UrlString &= "&zipcode=" & zipcode
        End If
        If state Is Nothing Then
        Else
            UrlString &= "&state=" & state
        End If
        If email Is Nothing Then
        Else
            UrlString &= "&email=" & URLEncode(email)
        End If
        If nickname Is Nothing Then
        Else
            UrlString &= "&nickname=" & URLEncode(nickname)
        End If


        Return UrlString

    End Function

    ''' <summary>
    ''' Builds the URL for flagging a comment. commenttype is appended once for each True flag: rep
    ''' alone gives "&amp;commenttype=rep", bill alone gives "&amp;commenttype=bill", both give both
    ''' pairs in that order, and neither gives no commenttype. commentid is appended raw.
    ''' </summary>
    Public Shared Function GetFlagCommentUrlString(ByVal filetoget As String, ByVal password As String, ByVal commentid As String, ByVal isrep As Boolean, ByVal isbill As Boolean)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        If commentid Is Nothing Then
        Else
            UrlString &= "&commentid=" & commentid
        End If
        If isrep Then
            UrlString &= "&commenttype=" & "rep"
        End If
        If isbill Then
            UrlString &= "&commenttype=" & "bill"
        End If

        Return UrlString

    End Function


    ''' <summary>
    ''' Builds the donation URL. Unlike the other builders it uses https and the www host. The rest
    ''' matches them: the same fixed prefix, then optional raw repid and lensownerid.
    ''' </summary>
    Public Shared Function GetDonateUrlString(ByVal filetoget As String, ByVal password As String, ByVal repid As String, ByVal lensownerid As String)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        If password Is Nothing Then
            UrlString = "https://www.vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "https://www.vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        If repid Is Nothing Then
        Else
            UrlString &= "&repid=" & repid
        End If
        If lensownerid Is Nothing Then
        Else
            UrlString &= "&lensownerid=" & lensownerid
        End If


        Return UrlString

    End Function


    ''' <summary>
    ''' Builds the comment URL. Besides the optional bill and legislator ids, it reads the shared
    ''' currentCommentFilter: SHOW_GLOBAL_COMMENTS adds "&amp;global=true", SHOW_FB_COMMENTS adds
    ''' "&amp;global=false", and any other value sends no global parameter. pagenum is always
    ''' appended.
    ''' </summary>
    Public Shared Function GetCommentUrlString(ByVal filetoget As String, ByVal password As String, ByVal voteissueid As String, ByVal repid As String, ByVal pagenum As Integer)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        If voteissueid Is Nothing Then
        Else
            UrlString &= "&voteissueid=" & voteissueid
        End If
        If repid Is Nothing Then
        Else
            UrlString &= "&repid=" & repid
        End If

        ' The filter holds one value at a time, so at most one of these two separate Ifs can
        ' append.
        If currentCommentFilter = SHOW_GLOBAL_COMMENTS Then
            UrlString &= "&global=true"
        End If

        If currentCommentFilter = SHOW_FB_COMMENTS Then
            UrlString &= "&global=false"
        End If

        ' The Integer is converted to decimal text by the concatenation, so page 0 becomes
        ' "&pagenum=0". SendMobileCommentMessage always passes 0.
        UrlString &= "&pagenum=" & pagenum

        Return UrlString
    End Function

    ''' <summary>
    ''' Builds the URL for the title and category downloads. lastbillindex is always sent;
    ''' DownloadVoteTitles passes the largest cached id (for example 17 becomes
    ''' "&amp;lastbillindex=17"), and DownloadCategories passes 0.
    ''' </summary>
    Public Shared Function GetDownloadVoteTitleUrlString(ByVal filetoget As String, ByVal password As String, ByVal lastbillindex As Integer)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)


        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        UrlString &= "&lastbillindex=" & lastbillindex

        Return UrlString
    End Function


    ''' <summary>
    ''' Builds the profile-update URL for updateuserprofile.php. Each display label from the profile
    ''' form is matched, ignoring case, and replaced with a short code. A value that matches no
    ''' label is sent unchanged. Every field is URL-encoded, and a Nothing field produces an empty
    ''' value such as "&amp;name=".
    ''' </summary>
    Public Shared Function GetUpdateProfileURL(ByVal gender As String, ByVal party As String, ByVal race As String, ByVal education As String, ByVal votedlast As String, ByVal name As String, ByVal birthyear As String)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        ' There is no password parameter here. Either branch encodes the unqualified shared
        ' password.
        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & "updateuserprofile.php" & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & "updateuserprofile.php" & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If


        ' String.Compare with True ignores case, so "green party" becomes "gp". A Nothing party
        ' matches no label and stays Nothing.
        If String.Compare(party, "Democratic Party", True) = 0 Then
            party = "dp"
        ElseIf String.Compare(party, "Republican Party", True) = 0 Then
            party = "rp"
        ElseIf String.Compare(party, "Constitution Party", True) = 0 Then
            party = "cp"
        ElseIf String.Compare(party, "Green Party", True) = 0 Then
            party = "gp"
        ElseIf String.Compare(party, "Libertarian Party", True) = 0 Then
            party = "lp"
        ElseIf String.Compare(party, "Independent", True) = 0 Then
            party = "in"
        End If

        ' The race mapping works the same way, for example "Black or African American" becomes
        ' "black". Only these exact labels are shortened; other text is sent as typed.
        If String.Compare(race, "White", True) = 0 Then
            race = "white"
        ElseIf String.Compare(race, "Black or African American", True) = 0 Then
            race = "black"
        ElseIf String.Compare(race, "American Indian and Alaska Native", True) = 0 Then
            race = "indian"
        ElseIf String.Compare(race, "Asian", True) = 0 Then
            race = "asian"
        ElseIf String.Compare(race, "Native Hawaiian or Pacific Islander", True) = 0 Then
            race = "hawaiin"
        ElseIf String.Compare(race, "Hispanic", True) = 0 Then
            race = "hispanic"
        End If


        ' Education labels become two-letter codes, for example "Masters Degree" becomes "md". Any
        ' other text passes through unchanged.
        If String.Compare(education, "High School", True) = 0 Then
            education = "hs"
        ElseIf String.Compare(education, "College Degree", True) = 0 Then
            education = "cd"
        ElseIf String.Compare(education, "Masters Degree", True) = 0 Then
            education = "md"
        ElseIf String.Compare(education, "Doctorate Degree", True) = 0 Then
            education = "dd"
        End If


        ' Encoding happens after mapping, so the codes stay plain letters while unmatched labels
        ' get escaped; for example "Some College" becomes "Some+College".
        UrlString &= "&politicalparty=" & URLEncode(party)
        UrlString &= "&race=" & URLEncode(race)
        UrlString &= "&education=" & URLEncode(education)
        ' gender is sent under the name "sex" and is only encoded, never mapped.
        UrlString &= "&sex=" & URLEncode(gender)
        UrlString &= "&votedlast=" & URLEncode(votedlast)
        UrlString &= "&name=" & URLEncode(name)
        UrlString &= "&birthyear=" & URLEncode(birthyear)

        Return UrlString
    End Function

    ''' <summary>
    ''' Builds the bill-list URL. Page numbers for the answered and unanswered lists come from
    ''' shared state and are always sent. billprogress defaults to "all" and sortby to "mostpopular"
    ''' when Nothing, so the server always receives both. category is omitted when Nothing. None of
    ''' these three is encoded.
    ''' </summary>
    Public Shared Function GetDownloadVoteInfoUrlString(ByVal filetoget As String, ByVal password As String, ByVal billprogress As String, ByVal sortby As String, ByVal category As String)
        Dim UrlString As String
        Dim UniqueID As String = GetDeviceUniqueID(Nothing)

        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        ' currentAnsweredPageNum and currentUnansweredPageNum are read when the URL is built, so
        ' they must be set before DownloadVoteInfo is called.
        UrlString &= "&answeredpagenum=" & currentAnsweredPageNum
        UrlString &= "&unansweredpagenum=" & currentUnansweredPageNum
        If billprogress Is Nothing Then
            UrlString &= "&billprogress=" & "all"
        Else
            UrlString &= "&billprogress=" & billprogress
        End If

        If sortby Is Nothing Then
            UrlString &= "&sortby=" & "mostpopular"
        Else
            UrlString &= "&sortby=" & sortby
        End If

        If category Is Nothing Then
        Else
            UrlString &= "&category=" & category
        End If

        Return UrlString
    End Function

    ''' <summary>
    ''' General URL builder used by most requests. Unlike the others it derives the device ID from
    ''' its own email argument. Each optional value is added only when not Nothing. Only email is
    ''' encoded, and the verification code is sent as "verifycode". Callers reuse slots:
    ''' UpdateTrueApproval puts the vote in answer and the legislator id in repid.
    ''' </summary>
    Public Shared Function GetUrlString(ByVal filetoget As String, ByVal password As String, ByVal zipcode As String, ByVal state As String, ByVal email As String, ByVal voteissueid As String, ByVal answer As String, ByVal repid As String, ByVal VerificationCode As String)
        Dim UrlString As String
        ' When email is Nothing this behaves like GetDeviceUniqueID(Nothing). Callers that pass
        ' useremail get the same hash, because the stored email is hashed either way.
        Dim UniqueID As String = GetDeviceUniqueID(email)

        If password Is Nothing Then
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(Module1.password)
        Else
            UrlString = "http://vvserver.example/mobiledevicesv16/" & filetoget & "?brand=xp" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
        End If

        If zipcode Is Nothing Then
        Else
            UrlString &= "&zipcode=" & zipcode
        End If
        If state Is Nothing Then
        Else
            UrlString &= "&state=" & state
        End If
        If email Is Nothing Then
        Else
            UrlString &= "&email=" & URLEncode(email)
        End If

        If voteissueid Is Nothing Then
        Else
            UrlString &= "&voteissueid=" & voteissueid
        End If

        If answer Is Nothing Then
        Else
            ' answer is appended raw, so values such as a vote choice must already be URL-safe.
            UrlString &= "&answer=" & answer
        End If

        If repid Is Nothing Then
        Else
            UrlString &= "&repid=" & repid
        End If

        If VerificationCode Is Nothing Then
        Else
            UrlString &= "&verifycode=" & VerificationCode
        End If

        Return UrlString
    End Function


    ''' <summary>
    ''' Encodes text for query values and POST bodies. It walks the string from the last character
    ''' to the first. ASCII letters and digits stay as they are, CR and LF stay as they are, a space
    ''' becomes "+", and every other character becomes "%" plus its Asc code in hex, padded to at
    ''' least two digits. Example: "a b&amp;" becomes "a+b%26". A Nothing input has length 0 and
    ''' comes back as Nothing.
    ''' </summary>
    Public Shared Function URLEncode(ByVal Text As String) As String
        Dim pos As Integer, ch As Integer
        Dim encoded As String

        encoded = Text

        ' Counting down means every edit happens to the right of the characters still to be
        ' visited. A single character grows into a three-character escape, and that growth never
        ' shifts their positions.
        For pos = Len(encoded) To 1 Step -1
            ' Asc gives the character's code in the system ANSI code page. Non-ASCII letters
            ' therefore fall outside the letter ranges below and get escaped.
            ch = Asc(Mid(encoded, pos, 1))

            Select Case ch
                Case Asc("0") To Asc("9")
                Case Asc("A") To Asc("Z")
                Case Asc("a") To Asc("z")
                ' A Case with no statements does nothing in VB and does not fall through, so CR
                ' and LF are left unescaped rather than turned into "+".
                Case Asc(vbLf)
                Case Asc(vbCr)
                Case Asc(" ")
                    ' The Mid statement overwrites exactly one character, so the length stays the
                    ' same and the loop index stays valid.
                    Mid(encoded, pos, 1) = "+"
                Case Else
                    ' Hex gives uppercase digits and PadLeft adds a leading zero for small codes.
                    ' A tab (9) becomes "%09", "-" (45) becomes "%2D", and "~" (126) becomes
                    ' "%7E".
                    encoded = Left(encoded, pos - 1) & _
                    "%" & Hex(ch).PadLeft(2, "0"c) & _
                    Mid(encoded, pos + 1)
            End Select
        Next pos

        ' Assigning to the function name sets the return value.
        URLEncode = encoded
    End Function


    ''' <summary>
    ''' Posts a comment on a bill or a legislator. The target URL comes from GetCommentUrlString
    ''' with page 0, so it also carries the global flag from the current comment filter. The form
    ''' body separately carries the id, the comment, the device ID, the password and the caller's
    ''' isglobal choice. The server's one-word reply is matched ignoring case and shown to the user.
    ''' Failures are reported by message box, and the result is 0 in every case.
    ''' </summary>
    Public Shared Function SendMobileCommentMessage(ByVal repid As String, ByVal voteissueid As String, ByVal comment As String, ByVal isglobal As Boolean)

        Dim UniqueID As String = GetDeviceUniqueID(Nothing)
        Dim commentstring As String = ""

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            ' The Nothing password argument makes the URL use Module1.password.
            UrlString = GetCommentUrlString("updatemobilecomment.php", Nothing, voteissueid, repid, 0)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials
            request1.Method = "POST"
            request1.ContentType = "application/x-www-form-urlencoded"


            ' When voteissueid is set, the body names it billid. If repid is also set, the second
            ' assignment replaces the whole body, so the repid form wins. When both are Nothing,
            ' only the global flag is sent.
            If voteissueid Is Nothing Then
            Else
                commentstring = "brand=xp" & "&billid=" & URLEncode(voteissueid) & "&comment=" & URLEncode(comment) & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
            End If

            If repid Is Nothing Then
            Else
                commentstring = "brand=xp" & "&repid=" & URLEncode(repid) & "&comment=" & URLEncode(comment) & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
            End If


            ' The body's global value comes from isglobal and is independent of the global value
            ' the URL took from currentCommentFilter.
            If isglobal Then
                commentstring &= "&global=true"
            Else
                commentstring &= "&global=false"

            End If

            ' Send data to server  
            request1.ContentLength = commentstring.Length
            ' ContentLength was set from the character count. That equals the byte count because
            ' URLEncode leaves only ASCII letters, digits, CR, LF, "+" and "%XX" escapes, and the
            ' device ID is hex with dashes. So the ASCII writer emits one byte per character.
            Dim sendStream As New StreamWriter(request1.GetRequestStream(), System.Text.Encoding.ASCII)

            sendStream.Write(commentstring)
            ' Closing the writer closes the request stream and completes the body. GetResponse
            ' must come after this.
            sendStream.Close()

            ' GetResponse returns a WebResponse, which is converted implicitly to HttpWebResponse.
            ' HTTP error statuses raise a WebException, which lands in the Catch.
            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            ' The whole body is read as text and compared below as a whole string, ignoring case.
            ' A reply with extra whitespace or a newline matches no token and is shown raw.
            responseFromServer = reader.ReadToEnd
            ' Reader, stream and response are closed before the reply is interpreted, so the
            ' connection is released even when a message box then waits for the user.
            reader.Close()
            dataStream.Close()
            response1.Close()


            ' "OK", "ERROR" and "WRONGPASS" get fixed messages. Any other reply, such as a server
            ' error page, is displayed verbatim.
            If String.Compare(responseFromServer, "OK", True) = 0 Then
                MessageBox.Show("Your comment has been sent!")
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            ' The exception's message is shown first, then a generic server error.
            MessageBox.Show(Err.Description & vbNewLine)
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Sends a message to one or more legislators. The URL comes from GetUrlString with every
    ''' optional slot Nothing, so it carries only brand, device ID and Module1.password. The POST
    ''' body repeats the device ID and password and adds the encoded ids, reply email, subject and
    ''' message. The body says brand=wm while the URL says brand=xp. Replies are handled as in
    ''' SendMobileCommentMessage.
    ''' </summary>
    Public Shared Function SendLegislatorMessage(ByVal govtrackids As String, ByVal Email As String, ByVal Subject As String, ByVal Message As String)

        Dim UniqueID As String = GetDeviceUniqueID(Nothing)
        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String
            Dim commentstring As String

            Dim UrlString As Object
            UrlString = GetUrlString("writelegislatorsbb.php", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials
            request1.Method = "POST"
            request1.ContentType = "application/x-www-form-urlencoded"

            ' Every user-supplied field is URL-encoded, which keeps the ASCII body's byte count
            ' equal to the character count used for ContentLength.
            commentstring = "govtrackids=" & URLEncode(govtrackids) & "&email=" & URLEncode(Email) & "&messagesubject=" & URLEncode(Subject) & "&messagecontent=" & URLEncode(Message) & "&brand=wm" & "&devicepin=" & UniqueID & "&password=" & URLEncode(password)
            ' Send data to server  
            request1.ContentLength = commentstring.Length
            Dim sendStream As New StreamWriter(request1.GetRequestStream(), System.Text.Encoding.ASCII)

            sendStream.Write(commentstring)
            sendStream.Close()

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            ' Apart from the success text, the handling of the reply tokens matches
            ' SendMobileCommentMessage.
            If String.Compare(responseFromServer, "OK", True) = 0 Then
                MessageBox.Show("Your Message Has Been Sent!")
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show(Err.Description & vbNewLine)
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Marks as answered every bill in myBills whose voteissueid equals the argument, so the list
    ''' reflects the vote without downloading it again. The comparison is case-sensitive and does
    ''' not stop at the first match.
    ''' </summary>
    Private Shared Sub UpdateAnsweredIssue(ByVal VoteIssueId As String)
        Dim I As Integer
        Dim curbill As VoteIssue

        For I = 0 To Module1.myBills.Count - 1
            ' The ArrayList item is converted implicitly to VoteIssue, so a different object type
            ' in myBills throws here.
            curbill = Module1.myBills.Item(I)
            If String.Compare(curbill.voteissueid, VoteIssueId) = 0 Then
                curbill.status = "answered"
            End If
        Next

    End Sub

    ''' <summary>
    ''' Asks the server to add a bill identified by session, type and number. This is a plain GET
    ''' with all data in the query string. The result is 1 only when the reply is "OK", and 0 for
    ''' every other reply or exception, so a caller can tell success apart.
    ''' </summary>
    Public Shared Function AddCustomIssue(ByVal sessionnumber As String, ByVal billtype As String, ByVal billnumber As String)

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            UrlString = GetAddCustomIssueUrlString("addcustomissuemobile.php", Nothing, sessionnumber, billtype, billnumber)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials


            ' WebRequest.Create on an http Uri makes an HTTP request whose method defaults to GET,
            ' so nothing else is set here.
            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            ' Besides the shared tokens, this script can answer ERRORALREADYADDED,
            ' ERRORALREADYGLOBAL or ERRORNOSUCHBILL. Each comparison is against the whole reply,
            ' so "ERROR" never matches these longer tokens, whatever the order.
            If String.Compare(responseFromServer, "OK", True) = 0 Then
                MessageBox.Show("Your custom issue has been added! You can now vote on this bill under vote now!")
                ' This early return is the only way the function returns 1.
                Return 1
            ElseIf String.Compare(responseFromServer, "ERRORALREADYADDED", True) = 0 Then
                MessageBox.Show("Error, you have already added this bill. Go to Vote Now to vote on it.")
            ElseIf String.Compare(responseFromServer, "ERRORALREADYGLOBAL", True) = 0 Then
                MessageBox.Show("Error, this issue is already available to all users to vote on!")
            ElseIf String.Compare(responseFromServer, "ERRORNOSUCHBILL", True) = 0 Then
                MessageBox.Show("Error, we could not find this bill in our database. Please make sure the values are correct.")
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Subscribes to or unsubscribes from a lens by code through a GET request. The success message
    ''' depends on the subscribe flag. The result is 1 on "OK" and 0 otherwise, including after an
    ''' exception.
    ''' </summary>
    Public Shared Function ChangeLensSubscriptionSettings(ByVal lenscode As String, ByVal subscribe As Boolean)

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            ' The Nothing password makes the URL use Module1.password, and the subscribe flag
            ' becomes the requesttype parameter.
            UrlString = GetLensSubscriptionUrlString("changelenssubscription.php", Nothing, lenscode, subscribe)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            If String.Compare(responseFromServer, "OK", True) = 0 Then
                If subscribe Then
                    MessageBox.Show("Your subscription has been added! You will now see this organizations messages under each bill.")
                Else
                    MessageBox.Show("Your subscription has been removed!")
                End If

                Return 1
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Sends zip code, state and an optional nickname to the server; the email slot is passed as
    ''' Nothing. On "OK" with a nickname, the settings file is rewritten and the shared usernickname
    ''' updated. Zip code and state are not kept locally.
    ''' </summary>
    Public Shared Function ChangeSettings(ByVal zipcode As String, ByVal state As String, ByVal nickname As String)

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            UrlString = GetSettingsUrlString("changesettingsbb.php", Nothing, zipcode, state, Nothing, nickname)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            If String.Compare(responseFromServer, "OK", True) = 0 Then

                ' A Nothing nickname means it was not changed, so the local settings file is left
                ' alone.
                If nickname Is Nothing Then
                Else
                    'store nickname if changed
                    StoreSettings(useremail, password, nickname)
                    ' StoreSettings above rewrites vvsettings.xml with the current useremail and
                    ' password, protecting the password again, plus the new nickname. Then the
                    ' shared nickname is updated.
                    usernickname = nickname
                End If

                MessageBox.Show("Your Settings have been updated.")
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Flags a comment for review through a GET request. FLAGEXISTS means this user already flagged
    ''' the comment. Each token is compared against the whole reply, so the order of the WRONGPASS
    ''' and ERROR checks does not change the outcome.
    ''' </summary>
    Public Shared Function ProcessFlagReview(ByVal commentid As String, ByVal isrep As Boolean, ByVal isbill As Boolean)

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            ' isrep and isbill become commenttype parameters as described in
            ' GetFlagCommentUrlString.
            UrlString = GetFlagCommentUrlString("flagcomment.php", Nothing, commentid, isrep, isbill)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            If String.Compare(responseFromServer, "OK", True) = 0 Then
                MessageBox.Show("This comment has been flagged. The EvvoZo team will look at the comment if it receives enough people flagging it. Thank you for helping keep our community clean!")
            ElseIf String.Compare(responseFromServer, "FLAGEXISTS", True) = 0 Then
                MessageBox.Show("You have already flagged this comment. Thank you!")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Wrong Password. Please contact support at support@vvserver.example.")
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error flagging the comment for review. Please contact support at support@vvserver.example.")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Records the user's answer on a bill. A given starvote is appended after GetUrlString,
    ''' unencoded. On "OK", the local bill is marked answered through UpdateAnsweredIssue before the
    ''' confirmation appears.
    ''' </summary>
    Public Shared Function ProcessUserVote(ByVal VoteIssueId As String, ByVal Answer As String, ByVal starvote As String)

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            UrlString = GetUrlString("ProcessUserVoteBB.php", Nothing, Nothing, Nothing, Nothing, VoteIssueId, Answer, Nothing, Nothing)
            If starvote Is Nothing Then
            Else
                ' UrlString is typed Object, so &= is resolved at run time as string
                ' concatenation.
                UrlString &= "&starvote=" & starvote
            End If
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            If String.Compare(responseFromServer, "OK", True) = 0 Then
                ' UpdateAnsweredIssue compares ids case-sensitively, so the id passed here must
                ' match myBills exactly.
                UpdateAnsweredIssue(VoteIssueId)
                MessageBox.Show("Your Senators Have Been Updated. When you are done voting go to Vote Summary (also Click for Details) and see how often your legislators are voting for/against you. If your legislators have voted on the issue it will reflect in agree/disagree.")
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0

    End Function


    ''' <summary>
    ''' Creates or logs into an account. The password and email are passed explicitly, so the URL
    ''' uses them instead of the shared values and the device ID is hashed from this email. Only on
    ''' "OK" are the credentials saved through StoreSettings, which also sets useremail and
    ''' Module1.password, and Form3 shown. ERRORVERIFY and ERRORVERIFYNUM report problems with the
    ''' verification code.
    ''' </summary>
    Public Shared Function CreateUser(ByVal Email As String, ByVal Password As String, ByVal Zipcode As String, ByVal State As String, ByVal VerificationCode As String)

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            ' Zip code, state and verification code go into the URL raw, and only the email is
            ' encoded.
            UrlString = GetUrlString("loginbbuser.php", Password, Zipcode, State, Email, Nothing, Nothing, Nothing, VerificationCode)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            If String.Compare(responseFromServer, "OK", True) = 0 Then
                ' Passing Nothing as the nickname means a nickname in an earlier settings file is
                ' dropped.
                StoreSettings(Email, Password, Nothing)
                Form3.Show()
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("Error Creating Account")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            ElseIf String.Compare(responseFromServer, "ERRORVERIFY", True) = 0 Then
                MessageBox.Show("Verification Code Incorrect")
            ElseIf String.Compare(responseFromServer, "ERRORVERIFYNUM", True) = 0 Then
                MessageBox.Show("Too many accounts created with Verification Code")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            ' Unlike the other senders, this Catch shows only the exception's message.
            MessageBox.Show(Err.Description & vbNewLine)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Requests a verification text message to a phone number. The URL is built by hand with only
    ''' phonenum: no brand, device ID or password. CellNum is appended without encoding, so it must
    ''' be digits only, which is also what the FORMATERROR message asks the user for.
    ''' </summary>
    Public Shared Function GetVerifyTxtMessage(ByVal CellNum As String)

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As String

            UrlString = "http://vvserver.example/mobiledevicesv16/" & "getverificationtxt.php" & "?phonenum=" & CellNum
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            ' This script has its own token set (OK, TXTERROR, FORMATERROR) and no WRONGPASS case,
            ' since no password is sent.
            If String.Compare(responseFromServer, "OK", True) = 0 Then
                MessageBox.Show("Text Message Sent! This could take up to 10 minutes for your cell phone to receive. Please be patient.")
            ElseIf String.Compare(responseFromServer, "TXTERROR", True) = 0 Then
                MessageBox.Show("Error Sending Text Message.")
            ElseIf String.Compare(responseFromServer, "FORMATERROR", True) = 0 Then
                MessageBox.Show("Cell Num Format Incorrect. Please only use numbers, no dashes.")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show(Err.Description & vbNewLine)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Asks the server for this installation's device ID and stores the reply in the shared
    ''' uniqueID. From then on GetDeviceUniqueID returns it for every request. If uniqueID is unset,
    ''' the request itself still carries the hash of useremail and the MAC address. The result is -1
    ''' on WRONGPASS and 0 otherwise.
    ''' </summary>
    Public Shared Function GetUIDFromServer()


        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            ' useremail rides in the email slot, so it is also sent as an encoded email parameter.
            UrlString = GetUrlString("getdesktopuid.php", Nothing, Nothing, Nothing, useremail, Nothing, Nothing, Nothing, Nothing)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()


            If String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server.")
                ' Application.Exit returns, so control still reaches Return 0 with uniqueID
                ' unchanged.
                Application.Exit()
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Wrong Username and Password")
                ' -1 is the only result that differs from the rest, so a caller can react to
                ' rejected credentials.
                Return -1
            Else
                ' Any other reply, whatever its content, is taken as the device ID.
                uniqueID = responseFromServer
            End If

        Catch ex As Exception
            MessageBox.Show(Err.Description & vbNewLine)
        End Try

        Return 0


    End Function

    ''' <summary>
    ''' Sets the shared profileExists from the server's NOPROFILE or PROFILEEXISTS reply. On ERROR,
    ''' WRONGPASS, any other text or an exception, profileExists keeps its previous value.
    ''' </summary>
    Public Shared Function CheckForProfile()

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            UrlString = GetUrlString("checkuserprofile.php", Nothing, Nothing, Nothing, useremail, Nothing, Nothing, Nothing, Nothing)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()

            If String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("Error talking with server when checking for profile.")
            ElseIf String.Compare(responseFromServer, "NOPROFILE", True) = 0 Then
                profileExists = False
            ElseIf String.Compare(responseFromServer, "PROFILEEXISTS", True) = 0 Then
                profileExists = True
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error wrong password when checking for profile.")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show(Err.Description & vbNewLine)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Sets the shared fbsynced from the NOFBSYNC or YESFBSYNC reply. A WRONGPASS reply means the
    ''' stored credentials were rejected. In that case vvsettings.xml is deleted before exiting,
    ''' removing the saved email and protected password.
    ''' </summary>
    Public Shared Function CheckForFBSync()

        Try
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            Dim UrlString As Object
            UrlString = GetUrlString("isfacebooksync.php", Nothing, Nothing, Nothing, useremail, Nothing, Nothing, Nothing, Nothing)
            Dim postAddress As New Uri(UrlString)

            ' Create the web request  
            Dim request1 As WebRequest = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials

            Dim response1 As HttpWebResponse = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()

            If String.Compare(responseFromServer, "NOFBSYNC", True) = 0 Then
                fbsynced = False
            ElseIf String.Compare(responseFromServer, "YESFBSYNC", True) = 0 Then
                fbsynced = True
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                Dim configpath As String
                configpath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                configpath &= "\vvsettings.xml"
                Dim fi As New System.IO.FileInfo(configpath)
                ' FileInfo.Delete does not throw when the file is already gone.
                fi.Delete()
                MessageBox.Show("Error Wrong Password")
                Application.Exit()
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show(Err.Description & vbNewLine)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Downloads the president's data as XML, with XmlTextReader fetching the URL itself. Parsing
    ''' keeps one Boolean per field: a start tag sets it, a Text node is stored in the field whose
    ''' flag comes first in the If chain, and the end tag clears it. Tag names match ignoring case.
    ''' Exceptions are not caught here: the Finally closes the reader and the error reaches the
    ''' caller.
    ''' </summary>
    Public Shared Function DownloadPresidentInfo()
        Dim tmpdataURL As String


        Dim inPresidentApproval As Boolean = False
        Dim inGovtrackId As Boolean = False
        Dim inTotalApproveVotes As Boolean = False
        Dim inTwitterId As Boolean = False
        Dim inUserVote As Boolean = False

        tmpdataURL = GetUrlString("downloadpresidentinfo.php", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' A new President is assigned before parsing, so a failed download leaves myPresident
        ' partly filled rather than holding the old data.
        myPresident = New President()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            ' WhitespaceHandling.None drops whitespace-only nodes, so indentation in the reply
            ' produces no nodes.
            reader.WhitespaceHandling = WhitespaceHandling.None
            ' Ignore makes the reader skip a DOCTYPE instead of processing it or rejecting the
            ' document.
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType


                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "APPROVEPERCENT", True) = 0 Then
                            inPresidentApproval = True
                        ElseIf String.Compare(reader.Name, "TOTALAPPROVEVOTES", True) = 0 Then
                            inTotalApproveVotes = True
                        ElseIf String.Compare(reader.Name, "GOVTRACKID", True) = 0 Then
                            inGovtrackId = True
                        ElseIf String.Compare(reader.Name, "USERVOTE", True) = 0 Then
                            inUserVote = True
                        ElseIf String.Compare(reader.Name, "TWITTERID", True) = 0 Then
                            inTwitterId = True
                        End If

                    ' Only Text nodes are stored. Content inside a CDATA section arrives as a
                    ' different node type and is not captured.
                    Case XmlNodeType.Text
                        If inPresidentApproval Then
                            myPresident.approvepercent = reader.Value
                        ElseIf inTotalApproveVotes Then
                            myPresident.totalapprovevotes = reader.Value
                        ElseIf inGovtrackId Then
                            myPresident.govtrackid = reader.Value
                        ElseIf inUserVote Then
                            myPresident.uservote = reader.Value
                        ElseIf inTwitterId Then
                            myPresident.twitterid = reader.Value
                        End If

                    ' Clearing the flag at the end tag keeps text from a later, unrelated element
                    ' out of this field.
                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "APPROVEPERCENT", True) = 0 Then
                            inPresidentApproval = False
                        ElseIf String.Compare(reader.Name, "TOTALAPPROVEVOTES", True) = 0 Then
                            inTotalApproveVotes = False
                        ElseIf String.Compare(reader.Name, "GOVTRACKID", True) = 0 Then
                            inGovtrackId = False
                        ElseIf String.Compare(reader.Name, "USERVOTE", True) = 0 Then
                            inUserVote = False
                        ElseIf String.Compare(reader.Name, "TWITTERID", True) = 0 Then
                            inTwitterId = False
                        End If

                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Downloads the user's legislators into a new myLegislators list. Each LEGISLATOR start tag
    ''' creates a new Legislator, its child tags set per-field flags, and its end tag adds the
    ''' object. Fields missing from an entry therefore keep a new object's defaults, never values
    ''' from the previous legislator. Errors reach the caller after the reader is closed.
    ''' </summary>
    Public Shared Function DownloadRepInfo()
        Dim tmpdataURL As String
        Dim thisSenator As Legislator


        Dim inGovtrackId As Boolean = False
        Dim inTotalVotes As Boolean = False
        Dim inTitle As Boolean = False
        Dim inSenatorName As Boolean = False
        Dim inAgreeCount As Boolean = False
        Dim inDisagreeCount As Boolean = False
        Dim inSkippedVotes As Boolean = False
        Dim inSenatorId As Boolean = False
        Dim inPercentAgree As Boolean = False
        Dim inAgreedIssues As Boolean = False
        Dim inDisagreedIssues As Boolean = False
        Dim inTwitterId As Boolean = False
        Dim inDonateAllowed As Boolean = False


        ' The request carries only the fixed prefix, so the server picks the legislators from the
        ' device ID and password.
        tmpdataURL = GetUrlString("downloadrepinfo.php", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        thisSenator = New Legislator()
        ' The list is replaced before the request, so after a failure it holds only the
        ' legislators parsed so far.
        myLegislators = New ArrayList()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType


                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "LEGISLATOR", True) = 0 Then
                            ' The object created before the loop is never added to the list; only
                            ' the objects made at each LEGISLATOR tag are.
                            thisSenator = New Legislator()
                        ElseIf String.Compare(reader.Name, "GOVTRACKID", True) = 0 Then
                            inGovtrackId = True
                        ElseIf String.Compare(reader.Name, "SENATORID", True) = 0 Then
                            inSenatorId = True
                        ElseIf String.Compare(reader.Name, "AGREECOUNT", True) = 0 Then
                            inAgreeCount = True
                        ElseIf String.Compare(reader.Name, "DISAGREECOUNT", True) = 0 Then
                            inDisagreeCount = True
                        ElseIf String.Compare(reader.Name, "TITLE", True) = 0 Then
                            inTitle = True
                        ElseIf String.Compare(reader.Name, "SENATORNAME", True) = 0 Then
                            inSenatorName = True
                        ElseIf String.Compare(reader.Name, "TOTALVOTES", True) = 0 Then
                            inTotalVotes = True
                        ElseIf String.Compare(reader.Name, "SKIPPEDVOTES", True) = 0 Then
                            inSkippedVotes = True
                        ElseIf String.Compare(reader.Name, "PERCENTAGREE", True) = 0 Then
                            inPercentAgree = True
                        ElseIf String.Compare(reader.Name, "AGREEDISSUES", True) = 0 Then
                            inAgreedIssues = True
                        ElseIf String.Compare(reader.Name, "DISAGREEDISSUES", True) = 0 Then
                            inDisagreedIssues = True
                        ElseIf String.Compare(reader.Name, "TWITTERID", True) = 0 Then
                            inTwitterId = True
                        ElseIf String.Compare(reader.Name, "DONATEALLOWED", True) = 0 Then
                            inDonateAllowed = True
                        End If

                    ' If two flags are true at once, as with nested tags, the earlier test in this
                    ' chain takes the text.
                    Case XmlNodeType.Text
                        If inGovtrackId Then
                            thisSenator.govtrackid = reader.Value
                        ElseIf inSenatorId Then
                            thisSenator.senatorid = reader.Value
                        ElseIf inAgreeCount Then
                            thisSenator.agreecount = reader.Value
                        ElseIf inDisagreeCount Then
                            thisSenator.disagreecount = reader.Value
                        ElseIf inTitle Then
                            thisSenator.title = reader.Value
                        ElseIf inSenatorName Then
                            thisSenator.senatorname = reader.Value
                        ElseIf inTotalVotes Then
                            thisSenator.totalvotes = reader.Value
                        ElseIf inSkippedVotes Then
                            thisSenator.skippedvotes = reader.Value
                        ElseIf inPercentAgree Then
                            thisSenator.percentagree = reader.Value
                        ElseIf inAgreedIssues Then
                            thisSenator.agreedissues = reader.Value
                        ElseIf inDisagreedIssues Then
                            thisSenator.disagreedissues = reader.Value
                        ElseIf inTwitterId Then
                            thisSenator.twitterid = reader.Value
                        ElseIf inDonateAllowed Then
                            thisSenator.donateallowed = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "LEGISLATOR", True) = 0 Then
                            ' Each object is added once, at its closing tag. A new object is made
                            ' at every opening tag, so entries never share state.
                            myLegislators.Add(thisSenator)
                        ElseIf String.Compare(reader.Name, "GOVTRACKID", True) = 0 Then
                            inGovtrackId = False
                        ElseIf String.Compare(reader.Name, "SENATORID", True) = 0 Then
                            inSenatorId = False
                        ElseIf String.Compare(reader.Name, "AGREECOUNT", True) = 0 Then
                            inAgreeCount = False
                        ElseIf String.Compare(reader.Name, "DISAGREECOUNT", True) = 0 Then
                            inDisagreeCount = False
                        ElseIf String.Compare(reader.Name, "TITLE", True) = 0 Then
                            inTitle = False
                        ElseIf String.Compare(reader.Name, "SENATORNAME", True) = 0 Then
                            inSenatorName = False
                        ElseIf String.Compare(reader.Name, "TOTALVOTES", True) = 0 Then
                            inTotalVotes = False
                        ElseIf String.Compare(reader.Name, "SKIPPEDVOTES", True) = 0 Then
                            inSkippedVotes = False
                        ElseIf String.Compare(reader.Name, "PERCENTAGREE", True) = 0 Then
                            inPercentAgree = False
                        ElseIf String.Compare(reader.Name, "AGREEDISSUES", True) = 0 Then
                            inAgreedIssues = False
                        ElseIf String.Compare(reader.Name, "DISAGREEDISSUES", True) = 0 Then
                            inDisagreedIssues = False
                        ElseIf String.Compare(reader.Name, "TWITTERID", True) = 0 Then
                            inTwitterId = False
                        ElseIf String.Compare(reader.Name, "DONATEALLOWED", True) = 0 Then
                            inDonateAllowed = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Downloads per-state yes and no counts for one bill into a new myTallies list. Each
    ''' VOTETALLIES element is one state's record, opened and closed like the LEGISLATOR records in
    ''' DownloadRepInfo.
    ''' </summary>
    Public Shared Function DownloadStateVoteTally(ByVal voteissueid As String)

        Dim tmpdataURL As String
        Dim inState As Boolean = False
        Dim inYesVotes As Boolean = False
        Dim inNoVotes As Boolean = False
        Dim thistally As StateTally
        Dim reader As XmlTextReader

        ' The bill id rides unencoded in GetUrlString's voteissueid slot.
        tmpdataURL = GetUrlString("downloadstatevotetallies.php", Nothing, Nothing, Nothing, Nothing, voteissueid, Nothing, Nothing, Nothing)
        thistally = New StateTally()
        myTallies = New ArrayList()

        reader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        ' A new StateTally per record keeps one state's counts from leaking into
                        ' the next.
                        If String.Compare(reader.Name, "VOTETALLIES", True) = 0 Then
                            thistally = New StateTally()
                        ElseIf String.Compare(reader.Name, "STATE", True) = 0 Then
                            inState = True
                        ElseIf String.Compare(reader.Name, "NUMYESVOTES", True) = 0 Then
                            inYesVotes = True
                        ElseIf String.Compare(reader.Name, "NUMNOVOTES", True) = 0 Then
                            inNoVotes = True
                        End If

                    Case XmlNodeType.Text
                        If inState Then
                            thistally.state = reader.Value
                        ElseIf inYesVotes Then
                            thistally.yesvotes = reader.Value
                        ElseIf inNoVotes Then
                            thistally.novotes = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "VOTETALLIES", True) = 0 Then
                            ' The list gets one entry per closed VOTETALLIES element, in document
                            ' order.
                            myTallies.Add(thistally)
                        ElseIf String.Compare(reader.Name, "STATE", True) = 0 Then
                            inState = False
                        ElseIf String.Compare(reader.Name, "NUMYESVOTES", True) = 0 Then
                            inYesVotes = False
                        ElseIf String.Compare(reader.Name, "NUMNOVOTES", True) = 0 Then
                            inNoVotes = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Applies a successful approval vote locally, so approvals show the new vote without
    ''' downloading again. The president is checked first and the method exits on a match. Otherwise
    ''' every matching entry in myApprovals is updated. Matching is case-sensitive.
    ''' </summary>
    Private Shared Sub UpdateApprovalArray(ByVal govtrackid As String, ByVal newvote As String)
        'update our array so the next time it opens this screen it is not thrown off!
        If String.Compare(govtrackid, myPresident.govtrackid) = 0 Then
            myPresident.uservote = newvote
            Exit Sub
        End If
        Dim I As Integer
        Dim curleg As LegislatorApproval

        For I = 0 To Module1.myApprovals.Count - 1
            ' The ArrayList item is converted implicitly to LegislatorApproval.
            curleg = Module1.myApprovals.Item(I)
            If String.Compare(curleg.govtrackid, govtrackid) = 0 Then
                curleg.uservote = newvote
            End If
        Next

    End Sub
    ''' <summary>
    ''' Sends the profile form's values through GetUpdateProfileURL as a GET request. On "OK" the
    ''' default Form5 instance is hidden. On ERROR the user is asked to check the fields and the
    ''' form stays open.
    ''' </summary>
    Public Shared Function UpdateUserProfile(ByVal gender As String, ByVal party As String, ByVal race As String, _
                         ByVal education As String, ByVal votedlast As String, ByVal name As String, ByVal birthyear As String)
        Try
            Dim UrlString As String
            Dim postAddress As Uri
            Dim request1 As WebRequest
            Dim response1 As HttpWebResponse
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            ' All mapping of labels to codes happens inside GetUpdateProfileURL; the raw form
            ' values are passed straight through.
            UrlString = GetUpdateProfileURL(gender, party, race, education, votedlast, name, birthyear)
            postAddress = New Uri(UrlString)

            ' Create the web request  
            request1 = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials


            response1 = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()
            If String.Compare(responseFromServer, "OK", True) = 0 Then
                MessageBox.Show("Your Profile Has Been Updated! Thank you!")
                Form5.Hide()
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("Error Adding Profile, Please make sure you have filled out all of the fields properly.")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If


        Catch ex As Exception
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0

    End Function


    ''' <summary>
    ''' Sends a job-approval vote for a legislator or the president. GetUrlString carries newvote in
    ''' its answer slot and govtrackid in its repid slot, which gives
    ''' "&amp;answer=...&amp;repid=...". The local copy is updated through UpdateApprovalArray only
    ''' after "OK", so a rejected vote leaves local data unchanged.
    ''' </summary>
    Public Shared Function UpdateTrueApproval(ByVal govtrackid As String, ByVal newvote As String)
        Try
            Dim UrlString As String
            Dim postAddress As Uri
            Dim request1 As WebRequest
            Dim response1 As HttpWebResponse
            Dim dataStream As Stream
            Dim reader As StreamReader
            Dim responseFromServer As String

            UrlString = GetUrlString("updatetrueapprovalbb.php", Nothing, Nothing, Nothing, Nothing, Nothing, newvote, govtrackid, Nothing)
            postAddress = New Uri(UrlString)

            ' Create the web request  
            request1 = WebRequest.Create(postAddress)

            ' Get response

            request1.Credentials = CredentialCache.DefaultCredentials


            response1 = request1.GetResponse()

            dataStream = response1.GetResponseStream()
            ' Now read the data online  
            reader = New StreamReader(dataStream)

            responseFromServer = reader.ReadToEnd
            reader.Close()
            dataStream.Close()
            response1.Close()
            If String.Compare(responseFromServer, "OK", True) = 0 Then
                UpdateApprovalArray(govtrackid, newvote)
                MessageBox.Show("Your Job Approval Rating has been updated.")
            ElseIf String.Compare(responseFromServer, "ERROR", True) = 0 Then
                MessageBox.Show("There was an error talking with the server")
            ElseIf String.Compare(responseFromServer, "WRONGPASS", True) = 0 Then
                MessageBox.Show("Error Wrong Password")
            Else
                MessageBox.Show(responseFromServer)
            End If

        Catch ex As Exception
            MessageBox.Show("Error Talking to Server")
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Downloads every lens into a new myLenses list. Each LENSINFO element becomes one LensInfo,
    ''' built with the same flag-per-field pattern. Values such as lenssubscribed are stored as the
    ''' server sends them. Errors reach the caller after the reader is closed.
    ''' </summary>
    Public Shared Function DownloadLensInfo()
        Dim tmpdataURL As String
        Dim inLensOwnerId As Boolean = False
        Dim inLensDonateAllowed As Boolean = False
        Dim inLensOwnerDescription As Boolean = False
        Dim inLensOwnerName As Boolean = False
        Dim inLensOwnerWebsite As Boolean = False
        Dim inLensCode As Boolean = False
        Dim inLensSubscribed As Boolean = False
        Dim inLensFeatured As Boolean = False
        Dim thislens As LensInfo

        tmpdataURL = GetUrlString("downloadlensinfo.php", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        thislens = New LensInfo()
        myLenses = New ArrayList()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType


                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "LENSINFO", True) = 0 Then
                            ' Each LENSINFO gets a new object, so a field missing from one lens
                            ' never shows the previous lens's value.
                            thislens = New LensInfo()
                        ElseIf String.Compare(reader.Name, "LENSOWNERID", True) = 0 Then
                            inLensOwnerId = True
                        ElseIf String.Compare(reader.Name, "LENSOWNERNAME", True) = 0 Then
                            inLensOwnerName = True
                        ElseIf String.Compare(reader.Name, "LENSDONATEALLOWED", True) = 0 Then
                            inLensDonateAllowed = True
                        ElseIf String.Compare(reader.Name, "LENSOWNERDESCRIPTION", True) = 0 Then
                            inLensOwnerDescription = True
                        ElseIf String.Compare(reader.Name, "LENSOWNERWEBSITE", True) = 0 Then
                            inLensOwnerWebsite = True
                        ElseIf String.Compare(reader.Name, "LENSCODE", True) = 0 Then
                            inLensCode = True
                        ElseIf String.Compare(reader.Name, "LENSSUBSCRIBED", True) = 0 Then
                            inLensSubscribed = True
                        ElseIf String.Compare(reader.Name, "LENSFEATURED", True) = 0 Then
                            inLensFeatured = True
                        End If

                    Case XmlNodeType.Text
                        If inLensOwnerId Then
                            thislens.lensownerid = reader.Value
                        ElseIf inLensOwnerName Then
                            thislens.lensownername = reader.Value
                        ElseIf inLensDonateAllowed Then
                            thislens.lensdonateallowed = reader.Value
                        ElseIf inLensOwnerDescription Then
                            thislens.lensownerdescription = reader.Value
                        ElseIf inLensOwnerWebsite Then
                            thislens.lensownerwebsite = reader.Value
                        ElseIf inLensCode Then
                            thislens.lenscode = reader.Value
                        ElseIf inLensSubscribed Then
                            thislens.lenssubscribed = reader.Value
                        ElseIf inLensFeatured Then
                            thislens.lensfeatured = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "LENSINFO", True) = 0 Then
                            ' A lens is added only when its closing tag is read.
                            myLenses.Add(thislens)
                        ElseIf String.Compare(reader.Name, "LENSOWNERID", True) = 0 Then
                            inLensOwnerId = False
                        ElseIf String.Compare(reader.Name, "LENSOWNERNAME", True) = 0 Then
                            inLensOwnerName = False
                        ElseIf String.Compare(reader.Name, "LENSDONATEALLOWED", True) = 0 Then
                            inLensDonateAllowed = False
                        ElseIf String.Compare(reader.Name, "LENSOWNERDESCRIPTION", True) = 0 Then
                            inLensOwnerDescription = False
                        ElseIf String.Compare(reader.Name, "LENSOWNERWEBSITE", True) = 0 Then
                            inLensOwnerWebsite = False
                        ElseIf String.Compare(reader.Name, "LENSCODE", True) = 0 Then
                            inLensCode = False
                        ElseIf String.Compare(reader.Name, "LENSSUBSCRIBED", True) = 0 Then
                            inLensSubscribed = False
                        ElseIf String.Compare(reader.Name, "LENSFEATURED", True) = 0 Then
                            inLensFeatured = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Downloads one legislator's voting record, passing govtrackid in GetUrlString's repid slot.
    ''' Each ISSUEVOTEINFO element becomes a VoteRecord with its title and the vote cast, appended
    ''' to a new myVoteRecords list.
    ''' </summary>
    Public Shared Function DownloadRepVotingRecord(ByVal govtrackid As String)

        Dim tmpdataURL As String
        Dim inVoteTitle As Boolean = False
        Dim inVoteCast As Boolean = False
        Dim thisissue As VoteRecord
        tmpdataURL = GetUrlString("downloadrepvotingrecord.php", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, govtrackid, Nothing)
        thisissue = New VoteRecord()
        myVoteRecords = New ArrayList()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "ISSUEVOTEINFO", True) = 0 Then
                            thisissue = New VoteRecord()
                        ElseIf String.Compare(reader.Name, "VOTETITLE", True) = 0 Then
                            inVoteTitle = True
                        ElseIf String.Compare(reader.Name, "VOTECAST", True) = 0 Then
                            inVoteCast = True
                        End If

                    Case XmlNodeType.Text
                        If inVoteTitle Then
                            thisissue.votetitle = reader.Value
                        ElseIf inVoteCast Then
                            thisissue.votecast = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "ISSUEVOTEINFO", True) = 0 Then
                            ' Records are kept in the order the server lists them.
                            myVoteRecords.Add(thisissue)
                        ElseIf String.Compare(reader.Name, "VOTETITLE", True) = 0 Then
                            inVoteTitle = False
                        ElseIf String.Compare(reader.Name, "VOTECAST", True) = 0 Then
                            inVoteCast = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Downloads approval ratings into a new myApprovals list. Each REPAPPROVAL becomes a
    ''' LegislatorApproval with govtrackid, percent, approvecount and the user's own vote.
    ''' UpdateApprovalArray later edits these entries in place.
    ''' </summary>
    Public Shared Function DownloadRepApprovalRatings()

        Dim tmpdataURL As String
        Dim thisapproval As LegislatorApproval
        Dim inGovtrackId As Boolean = False
        Dim inPercent As Boolean = False
        Dim inApproveCount As Boolean = False
        Dim inUserVote As Boolean = False

        tmpdataURL = GetUrlString("downloadapprovalratings.php", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        thisapproval = New LegislatorApproval()
        ' Replacing the list drops any local edits from UpdateApprovalArray in favour of the
        ' server's current values.
        myApprovals = New ArrayList()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.

        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "REPAPPROVAL", True) = 0 Then
                            thisapproval = New LegislatorApproval()
                        ElseIf String.Compare(reader.Name, "GOVTRACKID", True) = 0 Then
                            inGovtrackId = True
                        ElseIf String.Compare(reader.Name, "PERCENT", True) = 0 Then
                            inPercent = True
                        ElseIf String.Compare(reader.Name, "APPROVECOUNT", True) = 0 Then
                            inApproveCount = True
                        ElseIf String.Compare(reader.Name, "USERVOTE", True) = 0 Then
                            inUserVote = True
                        End If
                    Case XmlNodeType.Text
                        If inGovtrackId Then
                            thisapproval.govtrackid = reader.Value
                        ElseIf inPercent Then
                            thisapproval.percent = reader.Value
                        ElseIf inApproveCount Then
                            thisapproval.approvecount = reader.Value
                        ElseIf inUserVote Then
                            thisapproval.uservote = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "REPAPPROVAL", True) = 0 Then
                            myApprovals.Add(thisapproval)
                        ElseIf String.Compare(reader.Name, "GOVTRACKID", True) = 0 Then
                            inGovtrackId = False
                        ElseIf String.Compare(reader.Name, "PERCENT", True) = 0 Then
                            inPercent = False
                        ElseIf String.Compare(reader.Name, "APPROVECOUNT", True) = 0 Then
                            inApproveCount = False
                        ElseIf String.Compare(reader.Name, "USERVOTE", True) = 0 Then
                            inUserVote = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Downloads one page of comments on a bill into a new myComments list. A Nothing voteissueid
    ''' falls back to the shared currentVoteIssueID. The URL's global flag comes from
    ''' currentCommentFilter through GetCommentUrlString. Each USERCOMMENT element becomes one
    ''' FriendComment.
    ''' </summary>
    Public Shared Function DownloadBillFacebookComments(ByVal voteissueid As String, ByVal pagenum As Integer)

        Dim tmpdataURL As String
        Dim inComment As Boolean = False
        Dim inCommentId As Boolean = False
        Dim inDate As Boolean = False
        Dim inUsername As Boolean = False
        Dim thiscomment As FriendComment


        If voteissueid Is Nothing Then
            voteissueid = currentVoteIssueID
        End If
        ' The page number is passed through as given, and no legislator id is sent.
        tmpdataURL = GetCommentUrlString("downloadfriendbillcomments.php", Nothing, voteissueid, Nothing, pagenum)
        thiscomment = New FriendComment()
        myComments = New ArrayList()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "USERCOMMENT", True) = 0 Then
                            thiscomment = New FriendComment()
                        ElseIf String.Compare(reader.Name, "COMMENTID", True) = 0 Then
                            inCommentId = True
                        ElseIf String.Compare(reader.Name, "USERNAME", True) = 0 Then
                            inUsername = True
                        ElseIf String.Compare(reader.Name, "DATE", True) = 0 Then
                            inDate = True
                        ElseIf String.Compare(reader.Name, "COMMENT", True) = 0 Then
                            inComment = True
                        End If

                    Case XmlNodeType.Text
                        If inCommentId Then
                            thiscomment.commentid = reader.Value
                        ElseIf inUsername Then
                            thiscomment.username = reader.Value
                        ElseIf inDate Then
                            ' The DATE element's text goes into commentdate.
                            thiscomment.commentdate = reader.Value
                        ElseIf inComment Then
                            thiscomment.comment = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "USERCOMMENT", True) = 0 Then
                            myComments.Add(thiscomment)
                        ElseIf String.Compare(reader.Name, "COMMENTID", True) = 0 Then
                            inCommentId = False
                        ElseIf String.Compare(reader.Name, "USERNAME", True) = 0 Then
                            inUsername = False
                        ElseIf String.Compare(reader.Name, "DATE", True) = 0 Then
                            inDate = False
                        ElseIf String.Compare(reader.Name, "COMMENT", True) = 0 Then
                            inComment = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Works like DownloadBillFacebookComments but is keyed by legislator: a Nothing govtrackid
    ''' falls back to currentLegislator and goes in the repid slot. It fills the same myComments
    ''' list, so each call replaces any bill comments loaded before.
    ''' </summary>
    Public Shared Function DownloadRepFacebookComments(ByVal govtrackid As String, ByVal pagenum As Integer)

        Dim tmpdataURL As String
        Dim inComment As Boolean = False
        Dim inCommentId As Boolean = False
        Dim inDate As Boolean = False
        Dim inUsername As Boolean = False
        Dim thiscomment As FriendComment

        If govtrackid Is Nothing Then
            govtrackid = currentLegislator
        End If

        tmpdataURL = GetCommentUrlString("downloadfriendrepcomments.php", Nothing, Nothing, govtrackid, pagenum)
        thiscomment = New FriendComment()
        myComments = New ArrayList()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "USERCOMMENT", True) = 0 Then
                            thiscomment = New FriendComment()
                        ElseIf String.Compare(reader.Name, "COMMENTID", True) = 0 Then
                            inCommentId = True
                        ElseIf String.Compare(reader.Name, "USERNAME", True) = 0 Then
                            inUsername = True
                        ElseIf String.Compare(reader.Name, "DATE", True) = 0 Then
                            inDate = True
                        ElseIf String.Compare(reader.Name, "COMMENT", True) = 0 Then
                            inComment = True
                        End If

                    Case XmlNodeType.Text
                        If inCommentId Then
                            thiscomment.commentid = reader.Value
                        ElseIf inUsername Then
                            thiscomment.username = reader.Value
                        ElseIf inDate Then
                            thiscomment.commentdate = reader.Value
                        ElseIf inComment Then
                            thiscomment.comment = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "USERCOMMENT", True) = 0 Then
                            myComments.Add(thiscomment)
                        ElseIf String.Compare(reader.Name, "COMMENTID", True) = 0 Then
                            inCommentId = False
                        ElseIf String.Compare(reader.Name, "USERNAME", True) = 0 Then
                            inUsername = False
                        ElseIf String.Compare(reader.Name, "DATE", True) = 0 Then
                            inDate = False
                        ElseIf String.Compare(reader.Name, "COMMENT", True) = 0 Then
                            inComment = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try
        Return 0


    End Function

    ''' <summary>
    ''' Downloads issue categories. The list is created only when still Nothing, so later calls
    ''' append to the existing entries. The request uses the title URL builder with lastbillindex 0.
    ''' </summary>
    Public Shared Function DownloadCategories()
        Dim tmpdataURL As String
        Dim inCategory As Boolean = False
        Dim thiscategory As VoteCategories

        tmpdataURL = GetDownloadVoteTitleUrlString("downloadvotecategories.php", Nothing, 0)
        thiscategory = New VoteCategories()

        If myCategories Is Nothing Then
            myCategories = New ArrayList()
        End If

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "ISSUECATEGORY", True) = 0 Then
                            thiscategory = New VoteCategories()
                        ElseIf String.Compare(reader.Name, "CATEGORY", True) = 0 Then
                            inCategory = True
                        End If

                    Case XmlNodeType.Text
                        ' Text is stored only while inside a CATEGORY element.
                        If inCategory Then thiscategory.category = reader.Value

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "ISSUECATEGORY", True) = 0 Then
                            ' Categories are appended in the order the server sends them, after
                            ' any already in the list.
                            myCategories.Add(thiscategory)
                        ElseIf String.Compare(reader.Name, "CATEGORY", True) = 0 Then
                            inCategory = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try

        Return 0


    End Function

    ''' <summary>
    ''' Keeps a local cache of bill titles and downloads only newer ones. If vvtitles.xml exists,
    ''' myVoteTitles is rebuilt from its issue elements and the largest numeric voteissueid is
    ''' found. That id is sent to the server as lastbillindex, the returned titles are appended, and
    ''' StoreVoteTitles rewrites the file with the merged list. Example: cached ids 3, 17 and 9 give
    ''' lastbillindex=17.
    ''' </summary>
    Public Shared Function DownloadVoteTitles()
        Dim tmpdataURL As String
        Dim inVoteId As Boolean = False
        Dim inVoteTitle As Boolean = False
        Dim thisissue As VoteTitles

        Dim configpath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim largestid As Integer = 0
        configpath &= "\vvtitles.xml"
        Dim voteid As String
        Dim votetitle As String

        Dim fi As New System.IO.FileInfo(configpath)

        If fi.Exists Then
            ' The list is reset only when the cache file exists. Otherwise titles loaded earlier
            ' in this session stay, and the download appends to them.
            myVoteTitles = New ArrayList()
            'load in config file first
            Dim reader1 As XmlTextReader = Nothing
            Try
                reader1 = New XmlTextReader(configpath)
                reader1.DtdProcessing = DtdProcessing.Ignore
                While reader1.Read()
                    ' MoveToContent skips non-content nodes such as the declaration and the
                    ' comment, so Name is checked on an element.
                    reader1.MoveToContent()
                    ' Equals is case-sensitive, so only the lowercase "issue" elements written by
                    ' StoreVoteTitles match. They are self-closing, so each issue is seen once.
                    If reader1.Name.Equals("issue") Then
                        voteid = reader1.GetAttribute("voteissueid")
                        votetitle = reader1.GetAttribute("votetitle")

                        'add to array
                        Dim thistitle As New VoteTitles()
                        thistitle.voteissueid = voteid
                        thistitle.votetitle = votetitle
                        ' The entry is added before its id is parsed. A non-numeric id therefore
                        ' keeps its entry, but Integer.Parse throws and the empty Catch ends the
                        ' local read, keeping the titles read so far.
                        myVoteTitles.Add(thistitle)

                        ' The comparison is numeric, so "17" beats "9", which a string comparison
                        ' would not do.
                        If Integer.Parse(voteid) > largestid Then
                            largestid = Integer.Parse(voteid)
                        End If
                    End If

                End While

            Catch exp As Exception
                'if we can't open the file or it errors for some reason
            Finally
                ' Closing in Finally releases the file, so StoreVoteTitles can overwrite it at the
                ' end.
                If Not (reader1 Is Nothing) Then reader1.Close()
            End Try

        Else
            largestid = 0
        End If



        ' Without a cache, largestid is 0 and the server is asked for all titles.
        tmpdataURL = GetDownloadVoteTitleUrlString("downloadvotetitles.php", Nothing, largestid)
        thisissue = New VoteTitles()

        If myVoteTitles Is Nothing Then
            myVoteTitles = New ArrayList()
        End If

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        ' Download errors leave this method after the reader is closed. StoreVoteTitles is then
        ' skipped and the file keeps its previous contents.
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "ISSUEVOTEINFO", True) = 0 Then
                            thisissue = New VoteTitles()
                        ElseIf String.Compare(reader.Name, "VOTEISSUEID", True) = 0 Then
                            inVoteId = True
                        ElseIf String.Compare(reader.Name, "VOTETITLE", True) = 0 Then
                            inVoteTitle = True
                        End If

                    Case XmlNodeType.Text
                        If inVoteId Then
                            thisissue.voteissueid = reader.Value
                        ElseIf inVoteTitle Then
                            thisissue.votetitle = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "ISSUEVOTEINFO", True) = 0 Then
                            ' Downloaded titles are appended after the cached ones without
                            ' checking for duplicate ids.
                            myVoteTitles.Add(thisissue)
                        ElseIf String.Compare(reader.Name, "VOTEISSUEID", True) = 0 Then
                            inVoteId = False
                        ElseIf String.Compare(reader.Name, "VOTETITLE", True) = 0 Then
                            inVoteTitle = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try

        ' The cache is rewritten only after a complete download.
        StoreVoteTitles()

        Return 0

    End Function

    ''' <summary>
    ''' Downloads the bill list with filter options. Omitted arguments are Nothing, which the URL
    ''' builder turns into "all" and "mostpopular", with no category. Each ISSUE becomes a VoteIssue
    ''' in a new myBills list with its own LensArray. LENSINFO elements inside it become LensInfo
    ''' objects, added to that issue's LensArray at their end tags.
    ''' </summary>
    Public Shared Function DownloadVoteInfo(Optional ByVal currentBillProgress As String = Nothing, Optional ByVal currentSortby As String = Nothing, Optional ByVal currentCategory As String = Nothing)

        Dim tmpdataURL As String
        Dim inIssueDescription As Boolean = False
        Dim inVoteYear As Boolean = False
        Dim inBillurl As Boolean = False
        Dim inFoxnewsurl As Boolean = False
        Dim inCnnnewsurl As Boolean = False
        Dim inCategory As Boolean = False
        Dim inVoteTitle As Boolean = False
        Dim inVoteHighlights As Boolean = False
        Dim inVoteIssueId As Boolean = False
        Dim inStatus As Boolean = False
        Dim inAbcnewsurl As Boolean = False
        Dim inLensOwnerId As Boolean = False
        Dim inLensOwnerName As Boolean = False
        Dim inLensDonateAllowed As Boolean = False
        Dim inLensOwnerWebsite As Boolean = False
        Dim inLensCode As Boolean = False
        Dim inLensHighlights As Boolean = False
        Dim inLensMoreInfoLink As Boolean = False
        Dim thislens As LensInfo
        Dim thisissue As VoteIssue

        tmpdataURL = GetDownloadVoteInfoUrlString("downloadvoteinfo.php", Nothing, currentBillProgress, currentSortby, currentCategory)
        thisissue = New VoteIssue()
        thislens = New LensInfo()
        myBills = New ArrayList()

        ' If the member information XML file name contains a valid path
        ' create an instance of the XmlTextReader class.
        Dim reader As XmlTextReader = Nothing
        Try
            ' Supply the constructor with the contents file name.
            reader = New XmlTextReader(tmpdataURL)
            reader.WhitespaceHandling = WhitespaceHandling.None
            reader.DtdProcessing = DtdProcessing.Ignore

            ' Parse the file and display each of the nodes.
            Do While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If String.Compare(reader.Name, "ISSUE", True) = 0 Then
                            thisissue = New VoteIssue()
                            ' A new LensArray per issue keeps one issue's lenses out of the next
                            ' issue.
                            thisissue.LensArray = New ArrayList()
                        ElseIf String.Compare(reader.Name, "VOTEISSUEID", True) = 0 Then
                            inVoteIssueId = True
                        ElseIf String.Compare(reader.Name, "ISSUEDESCRIPTION", True) = 0 Then
                            inIssueDescription = True
                        ElseIf String.Compare(reader.Name, "VOTEYEAR", True) = 0 Then
                            inVoteYear = True
                        ElseIf String.Compare(reader.Name, "VOTETITLE", True) = 0 Then
                            inVoteTitle = True
                        ElseIf String.Compare(reader.Name, "CATEGORY", True) = 0 Then
                            inCategory = True
                        ElseIf String.Compare(reader.Name, "VOTEHIGHLIGHTS", True) = 0 Then
                            inVoteHighlights = True
                        ElseIf String.Compare(reader.Name, "STATUS", True) = 0 Then
                            inStatus = True
                        ElseIf String.Compare(reader.Name, "BILLURL", True) = 0 Then
                            inBillurl = True
                        ElseIf String.Compare(reader.Name, "FOXURL", True) = 0 Then
                            inFoxnewsurl = True
                        ElseIf String.Compare(reader.Name, "CNNURL", True) = 0 Then
                            inCnnnewsurl = True
                        ElseIf String.Compare(reader.Name, "ABCURL", True) = 0 Then
                            inAbcnewsurl = True
                        ElseIf String.Compare(reader.Name, "LENSINFO", True) = 0 Then
                            ' thislens is replaced at each LENSINFO start, so lens values do not
                            ' carry over between lenses.
                            thislens = New LensInfo()
                        ElseIf String.Compare(reader.Name, "LENSOWNERID", True) = 0 Then
                            inLensOwnerId = True
                        ElseIf String.Compare(reader.Name, "LENSOWNERNAME", True) = 0 Then
                            inLensOwnerName = True
                        ElseIf String.Compare(reader.Name, "LENSDONATEALLOWED", True) = 0 Then
                            inLensDonateAllowed = True
                        ElseIf String.Compare(reader.Name, "LENSOWNERWEBSITE", True) = 0 Then
                            inLensOwnerWebsite = True
                        ElseIf String.Compare(reader.Name, "LENSCODE", True) = 0 Then
                            inLensCode = True
                        ElseIf String.Compare(reader.Name, "LENSHIGHLIGHTS", True) = 0 Then
                            inLensHighlights = True
                        ElseIf String.Compare(reader.Name, "LENSMOREINFOLINK", True) = 0 Then
                            inLensMoreInfoLink = True
                        End If

                    ' Issue fields come before lens fields in this chain. If an issue flag and a
                    ' lens flag were both set, the text would go to the issue.
                    Case XmlNodeType.Text
                        If inVoteIssueId Then
                            thisissue.voteissueid = reader.Value
                        ElseIf inIssueDescription Then
                            thisissue.issuedescription = reader.Value
                        ElseIf inVoteYear Then
                            thisissue.voteyear = reader.Value
                        ElseIf inVoteTitle Then
                            thisissue.votetitle = reader.Value
                        ElseIf inCategory Then
                            thisissue.category = reader.Value
                        ElseIf inVoteHighlights Then
                            thisissue.votehighlights = reader.Value
                        ElseIf inStatus Then
                            thisissue.status = reader.Value
                        ElseIf inBillurl Then
                            thisissue.billurl = reader.Value
                        ElseIf inFoxnewsurl Then
                            thisissue.foxnewsurl = reader.Value
                        ElseIf inCnnnewsurl Then
                            thisissue.cnnnewsurl = reader.Value
                        ElseIf inAbcnewsurl Then
                            thisissue.abcnewsurl = reader.Value
                        ElseIf inLensOwnerId Then
                            thislens.lensownerid = reader.Value
                        ElseIf inLensOwnerName Then
                            thislens.lensownername = reader.Value
                        ElseIf inLensDonateAllowed Then
                            thislens.lensdonateallowed = reader.Value
                        ElseIf inLensOwnerWebsite Then
                            thislens.lensownerwebsite = reader.Value
                        ElseIf inLensCode Then
                            thislens.lenscode = reader.Value
                        ElseIf inLensHighlights Then
                            thislens.lenshighlights = reader.Value
                        ElseIf inLensMoreInfoLink Then
                            thislens.lensmoreinfolink = reader.Value
                        End If

                    Case XmlNodeType.EndElement
                        If String.Compare(reader.Name, "ISSUE", True) = 0 Then
                            ' The issue is added with whatever lenses its LensArray collected
                            ' before this end tag.
                            myBills.Add(thisissue)
                        ElseIf String.Compare(reader.Name, "VOTEISSUEID", True) = 0 Then
                            inVoteIssueId = False
                        ElseIf String.Compare(reader.Name, "ISSUEDESCRIPTION", True) = 0 Then
                            inIssueDescription = False
                        ElseIf String.Compare(reader.Name, "VOTEYEAR", True) = 0 Then
                            inVoteYear = False
                        ElseIf String.Compare(reader.Name, "VOTETITLE", True) = 0 Then
                            inVoteTitle = False
                        ElseIf String.Compare(reader.Name, "CATEGORY", True) = 0 Then
                            inCategory = False
                        ElseIf String.Compare(reader.Name, "VOTEHIGHLIGHTS", True) = 0 Then
                            inVoteHighlights = False
                        ElseIf String.Compare(reader.Name, "STATUS", True) = 0 Then
                            inStatus = False
                        ElseIf String.Compare(reader.Name, "BILLURL", True) = 0 Then
                            inBillurl = False
                        ElseIf String.Compare(reader.Name, "FOXURL", True) = 0 Then
                            inFoxnewsurl = False
                        ElseIf String.Compare(reader.Name, "CNNURL", True) = 0 Then
                            inCnnnewsurl = False
                        ElseIf String.Compare(reader.Name, "ABCURL", True) = 0 Then
                            inAbcnewsurl = False
                        ElseIf String.Compare(reader.Name, "LENSINFO", True) = 0 Then
                            ' The lens is added to whichever issue is current, so LENSINFO is
                            ' expected inside an ISSUE element.
                            thisissue.LensArray.Add(thislens)
                        ElseIf String.Compare(reader.Name, "LENSOWNERID", True) = 0 Then
                            inLensOwnerId = False
                        ElseIf String.Compare(reader.Name, "LENSOWNERNAME", True) = 0 Then
                            inLensOwnerName = False
                        ElseIf String.Compare(reader.Name, "LENSDONATEALLOWED", True) = 0 Then
                            inLensDonateAllowed = False
                        ElseIf String.Compare(reader.Name, "LENSOWNERWEBSITE", True) = 0 Then
                            inLensOwnerWebsite = False
                        ElseIf String.Compare(reader.Name, "LENSCODE", True) = 0 Then
                            inLensCode = False
                        ElseIf String.Compare(reader.Name, "LENSHIGHLIGHTS", True) = 0 Then
                            inLensHighlights = False
                        ElseIf String.Compare(reader.Name, "LENSMOREINFOLINK", True) = 0 Then
                            inLensMoreInfoLink = False
                        End If
                End Select
            Loop
        Finally
            If Not (reader Is Nothing) Then
                ' Close the reader.
                reader.Close()
            End If
        End Try

        Return 0
    End Function


    ''' <summary>
    ''' Loads 50-pixel photos for the president and for each entry in myLegislators, named by
    ''' govtrackid. Each photo has its own Try, so one failure affects only that person. An
    ''' exception sets the generic unknown image from resources. A response that is not 200 with a
    ''' known, positive length is closed and leaves repImage as it was. The result is 0.
    ''' </summary>
    Public Shared Function DownloadRepPictures()
        Dim thispicture As PictureBox
        Dim I As Integer
        Try
            Dim requestURL As String
            Dim requestURI As Uri
            Dim imagepath As String
            Dim response As HttpWebResponse
            Dim request As WebRequest
            Dim receiveStream As Stream
            Dim bitmap1 As Bitmap

            ' The file name is the govtrackid followed by "-50px.jpeg" in the server's photos
            ' folder.
            imagepath = "photos/" & Module1.myPresident.govtrackid & "-50px.jpeg"

            requestURL = "http://vvserver.example/" & imagepath

            thispicture = New PictureBox()
            requestURI = New Uri(requestURL)
            request = WebRequest.Create(requestURI)
            request.Credentials = CredentialCache.DefaultCredentials
            ' Error statuses such as 404 throw a WebException here and go to the Catch, not the
            ' Else branch.
            response = request.GetResponse()

            ' And evaluates both sides. ContentLength is -1 when the server sends no length, which
            ' fails the test.
            If response.StatusCode = HttpStatusCode.OK And response.ContentLength > 0 Then
                receiveStream = response.GetResponseStream()
                'the bitmap reads its stream for as long as it is drawn, so it gets a copy in memory
                Dim imageStream As New MemoryStream()
                receiveStream.CopyTo(imageStream)
                receiveStream.Close()
                response.Close()
                bitmap1 = New Bitmap(imageStream)
                thispicture.Image = bitmap1
                ' A new PictureBox holding the bitmap is stored on myPresident. Any earlier one is
                ' replaced.
                myPresident.repImage = thispicture
            Else
                response.Close()
            End If

        Catch e As System.Exception
            'for unknown images, i want to load a generic image from my resource file
            Module1.myPresident.repImage = New PictureBox()
            ' On any failure the resource placeholder replaces an earlier repImage.
            Module1.myPresident.repImage.Image = My.Resources.unknown_50px
        End Try


        ' The loop runs over myLegislators as filled by DownloadRepInfo; an empty list skips it.
        For I = 0 To Module1.myLegislators.Count - 1
            Try
                Dim requestURL As String
                Dim requestURI As Uri
                Dim imagepath As String
                Dim response As HttpWebResponse
                Dim request As WebRequest
                Dim receiveStream As Stream
                Dim bitmap1 As Bitmap
                ' The ArrayList item is converted implicitly to Legislator.
                Dim curLegislator As Legislator = Module1.myLegislators.Item(I)
                imagepath = "photos/" & curLegislator.govtrackid & "-50px.jpeg"

                requestURL = "http://vvserver.example/" & imagepath

                thispicture = New PictureBox()
                requestURI = New Uri(requestURL)
                request = WebRequest.Create(requestURI)
                request.Credentials = CredentialCache.DefaultCredentials
                response = request.GetResponse()

                If response.StatusCode = HttpStatusCode.OK And response.ContentLength > 0 Then
                    receiveStream = response.GetResponseStream()
                    'the bitmap reads its stream for as long as it is drawn, so it gets a copy in memory
                    Dim imageStream As New MemoryStream()
                    receiveStream.CopyTo(imageStream)
                    receiveStream.Close()
                    response.Close()
                    bitmap1 = New Bitmap(imageStream)
                    thispicture.Image = bitmap1
                    ' Success stores the image on this legislator only; the others are handled in
                    ' their own iterations.
                    curLegislator.repImage = thispicture
                Else
                    response.Close()
                End If

            Catch e As System.Exception
                'for unknown images, i want to load a generic image from my resource file
                Dim curlegislator As Legislator = Module1.myLegislators.Item(I)
                curlegislator.repImage = New PictureBox()
                ' The Catch looks the entry up again by index, because curLegislator is scoped to
                ' the Try block and is not visible here.
                curlegislator.repImage.Image = My.Resources.unknown_50px
            End Try
        Next

        Return 0
    End Function
End Class
