' Stand-in for the EvvoZo web service at vvserver.example, which can't be had here. A small
' HttpListener program that answers the client's calls (mobiledevicesv16/*.php and photos/) from
' the seed data in seed.txt and from what the client sends, all kept in memory while it runs.
' Start: mono VVServer.exe [port], then run the client with http_proxy=http://127.0.0.1:port/
Imports System.Collections.Specialized
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Security
Imports System.Text
Imports System.Threading

''' <summary>
''' Serves the client's web calls over HttpListener from pipe-separated seed records held in memory,
''' handling one request at a time on a background thread under SyncLock. Apart from the three
''' sign-in calls, every call needs a user whose device pin and password both match. Each answer is
''' either a plain string such as OK, an error word or the device pin, or an XML document assembled
''' by El, Rec and Xml, where empty values drop their element. Photos are white 50x50 JPEGs
''' generated for any known legislator or president id, and nothing is ever written back to disk.
''' </summary>
Public Class VVServer
    Private Const PAGESIZE As Integer = 5

    Public Class User
        Public email, password, devicepin, zipcode, state, nickname As String
        Public fbsynced As Boolean
        Public profile As NameValueCollection
        Public votes As New Dictionary(Of String, String)
        Public approvals As New Dictionary(Of String, String)
        Public customissues As New List(Of String)
        Public subscriptions As New List(Of String)
    End Class

    Public Class Comment
        Public commentid, kind, targetid, username, commentdate, text As String
        Public isglobal As Boolean
        Public flaggedby As New List(Of String)
    End Class

    ' Seed records by kind ("legislator", "bill", ...), each a line split at "|"
    Private seed As New Dictionary(Of String, List(Of String()))
    Public users As New List(Of User)
    Public comments As New List(Of Comment)
    Public messages As New List(Of String)
    Private listener As HttpListener

    Public Shared Sub Main(ByVal args As String())
        Dim port As Integer = 8765
        If args.Length > 0 Then port = Integer.Parse(args(0))
        Dim server As New VVServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.txt"))
        server.Start(port)
        Console.WriteLine("VVServer stand-in listening on port " & port)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub New(ByVal seedfile As String)
        For Each kind In New String() {"president", "legislator", "bill", "cast", "lens", "lensnote", "user", "vote", "subscription", "approval", "comment"}
            seed(kind) = New List(Of String())
        Next
        For Each line In File.ReadAllLines(seedfile)
            If line.Trim() <> "" And Not line.StartsWith("#") Then
                Dim fields As String() = line.Split("|"c)
                seed(fields(0)).Add(fields)
            End If
        Next
        For Each f In seed("user")
            users.Add(New User With {.email = f(1), .password = f(2), .devicepin = f(3), .zipcode = f(4), .state = f(5), .nickname = f(6), .fbsynced = f(7) = "yes"})
        Next
        For Each f In seed("vote")
            FindUser(f(1)).votes(f(2)) = f(3)
        Next
        For Each f In seed("subscription")
            FindUser(f(1)).subscriptions.Add(f(2))
        Next
        For Each f In seed("approval")
            FindUser(f(1)).approvals(f(2)) = f(3)
        Next
        For Each f In seed("comment")
            comments.Add(New Comment With {.commentid = (comments.Count + 1).ToString(), .username = FindUser(f(1)).nickname, .kind = f(2), .targetid = f(3), .isglobal = f(4) = "yes", .commentdate = f(5), .text = f(6)})
        Next
    End Sub

    Public Sub Start(ByVal port As Integer)
        listener = New HttpListener()
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Dim worker As New Thread(AddressOf Serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Serve()
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Dim body As Byte()
            SyncLock Me
                If context.Request.Url.AbsolutePath.StartsWith("/photos/") Then
                    body = Photo(context.Request.Url.AbsolutePath.Substring(8).Replace("-50px.jpeg", ""))
                    If body Is Nothing Then
                        context.Response.StatusCode = 404
                        body = New Byte() {}
                    End If
                Else
                    body = Encoding.UTF8.GetBytes(Answer(Path.GetFileName(context.Request.Url.AbsolutePath), ReadParameters(context.Request)))
                End If
            End SyncLock
            context.Response.ContentLength64 = body.Length
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        End While
    End Sub

    ' The query string, and for a POST the form fields of its body too
    Private Function ReadParameters(ByVal request As HttpListenerRequest) As NameValueCollection
        Dim parameters As New NameValueCollection(request.QueryString)
        If request.HttpMethod = "POST" Then
            Using reader As New StreamReader(request.InputStream)
                For Each pair In reader.ReadToEnd().Split("&"c)
                    Dim parts As String() = pair.Split(New Char() {"="c}, 2)
                    If parts.Length = 2 Then parameters(parts(0)) = Uri.UnescapeDataString(parts(1).Replace("+", " "))
                Next
            End Using
        End If
        Return parameters
    End Function

    Private Function Photo(ByVal govtrackid As String) As Byte()
        If Record("legislator", govtrackid) Is Nothing And Record("president", govtrackid) Is Nothing Then Return Nothing
        Using picture As New Bitmap(50, 50), stream As New MemoryStream()
            Graphics.FromImage(picture).Clear(Color.White)
            picture.Save(stream, Imaging.ImageFormat.Jpeg)
            Return stream.ToArray()
        End Using
    End Function

    Private Function Answer(ByVal filename As String, ByVal p As NameValueCollection) As String
        Select Case filename
            Case "getverificationtxt.php"
                If p("phonenum") <> "" AndAlso p("phonenum").All(AddressOf Char.IsDigit) Then Return "OK"
                Return "FORMATERROR"
            Case "getdesktopuid.php"
                Dim known As User = FindUser(p("email"))
                If known Is Nothing OrElse known.password <> p("password") Then Return "WRONGPASS"
                Return known.devicepin
            Case "loginbbuser.php"
                For Each field In New String() {"email", "password", "zipcode", "state", "devicepin"}
                    If p(field) = "" Then Return "ERROR"
                Next
                Dim known As User = FindUser(p("email"))
                If known Is Nothing Then
                    users.Add(New User With {.email = p("email"), .password = p("password"), .devicepin = p("devicepin"), .zipcode = p("zipcode"), .state = p("state")})
                    Return "OK"
                End If
                If known.password = p("password") Then Return "OK"
                Return "WRONGPASS"
        End Select

        Dim user As User = users.Find(Function(u) u.devicepin = p("devicepin") And u.password = p("password"))
        If user Is Nothing Then Return "WRONGPASS"

        Select Case filename
            Case "isfacebooksync.php"
                Return If(user.fbsynced, "YESFBSYNC", "NOFBSYNC")
            Case "checkuserprofile.php"
                Return If(user.profile Is Nothing, "NOPROFILE", "PROFILEEXISTS")
            Case "updateuserprofile.php"
                Dim profile As New NameValueCollection()
                For Each field In New String() {"politicalparty", "race", "education", "sex", "votedlast", "name", "birthyear"}
                    If p(field) = "" Then Return "ERROR"
                    profile(field) = p(field)
                Next
                user.profile = profile
                Return "OK"
            Case "changesettingsbb.php"
                If p("zipcode") <> "" Then user.zipcode = p("zipcode")
                If p("state") <> "" Then user.state = p("state")
                If p("nickname") <> "" Then user.nickname = p("nickname")
                Return "OK"
            Case "downloadpresidentinfo.php"
                Dim president As String() = seed("president")(0)
                Return Xml(Approval("APPROVEPERCENT", "TOTALAPPROVEVOTES", president(1)) & El("GOVTRACKID", president(1)) & El("USERVOTE", UserValue(user.approvals, president(1))) & El("TWITTERID", president(2)))
            Case "downloadrepinfo.php"
                Return Xml(String.Concat(StateLegislators(user).Select(Function(l) RepInfo(user, l))))
            Case "downloadapprovalratings.php"
                Return Xml(String.Concat(StateLegislators(user).Select(Function(l) Rec("REPAPPROVAL", El("GOVTRACKID", l(1)) & Approval("PERCENT", "APPROVECOUNT", l(1)) & El("USERVOTE", UserValue(user.approvals, l(1)))))))
            Case "updatetrueapprovalbb.php"
                If Record("legislator", p("repid")) Is Nothing And Record("president", p("repid")) Is Nothing Then Return "ERROR"
                If p("answer") <> "approve" And p("answer") <> "disapprove" Then Return "ERROR"
                user.approvals(p("repid")) = p("answer")
                Return "OK"
            Case "downloadvotetitles.php"
                Return Xml(String.Concat(VisibleBills(user).Where(Function(b) Integer.Parse(b(1)) > Integer.Parse(p("lastbillindex"))).Select(Function(b) Rec("ISSUEVOTEINFO", El("VOTEISSUEID", b(1)) & El("VOTETITLE", b(9))))))
            Case "downloadvotecategories.php"
                Return Xml(String.Concat(VisibleBills(user).Select(Function(b) b(7)).Distinct().OrderBy(Function(c) c).Select(Function(c) Rec("ISSUECATEGORY", El("CATEGORY", c)))))
            Case "downloadvoteinfo.php"
                Return VoteInfo(user, p)
            Case "ProcessUserVoteBB.php"
                If Not VisibleBills(user).Any(Function(b) b(1) = p("voteissueid")) Then Return "ERROR"
                If p("answer") <> "yes" And p("answer") <> "no" Then Return "ERROR"
                user.votes(p("voteissueid")) = p("answer")
                Return "OK"
            Case "downloadstatevotetallies.php"
                Dim voters = users.Where(Function(u) u.votes.ContainsKey(p("voteissueid")))
                Return Xml(String.Concat(voters.Select(Function(u) u.state).Distinct().OrderBy(Function(s) s).Select(Function(s) Rec("VOTETALLIES", El("STATE", s) & _
                    El("NUMYESVOTES", voters.Count(Function(u) u.state = s And u.votes(p("voteissueid")) = "yes").ToString()) & _
                    El("NUMNOVOTES", voters.Count(Function(u) u.state = s And u.votes(p("voteissueid")) = "no").ToString())))))
            Case "downloadrepvotingrecord.php"
                Return Xml(String.Concat(seed("cast").Where(Function(c) c(1) = p("repid")).Select(Function(c) Rec("ISSUEVOTEINFO", El("VOTETITLE", Record("bill", c(2))(9)) & El("VOTECAST", c(3))))))
            Case "downloadfriendbillcomments.php", "downloadfriendrepcomments.php"
                Dim kind As String = If(filename = "downloadfriendbillcomments.php", "bill", "rep")
                Dim targetid As String = If(kind = "bill", p("voteissueid"), p("repid"))
                Dim found = comments.Where(Function(c) c.kind = kind And c.targetid = targetid And c.isglobal = (p("global") = "true")).Reverse()
                Return Xml(String.Concat(Page(found, p("pagenum")).Select(Function(c) Rec("USERCOMMENT", El("COMMENTID", c.commentid) & El("USERNAME", c.username) & El("DATE", c.commentdate) & El("COMMENT", c.text)))))
            Case "updatemobilecomment.php"
                If p("comment") = "" Then Return "ERROR"
                Dim kind As String = If(p("billid") <> "", "bill", "rep")
                comments.Add(New Comment With {.commentid = (comments.Count + 1).ToString(), .kind = kind, .targetid = If(kind = "bill", p("billid"), p("repid")), _
                    .username = If(user.nickname <> "", user.nickname, user.email), .commentdate = DateTime.Now.ToString("yyyy-MM-dd"), .text = p("comment"), .isglobal = p("global") = "true"})
                Return "OK"
            Case "flagcomment.php"
                Dim flagged As Comment = comments.Find(Function(c) c.commentid = p("commentid"))
                If flagged Is Nothing Then Return "ERROR"
                If flagged.flaggedby.Contains(user.email) Then Return "FLAGEXISTS"
                flagged.flaggedby.Add(user.email)
                Return "OK"
            Case "writelegislatorsbb.php"
                If p("govtrackids") = "" OrElse p("govtrackids").Split(","c).Any(Function(id) Record("legislator", id) Is Nothing) Then Return "ERROR"
                messages.Add(user.email & "|" & p("govtrackids") & "|" & p("email") & "|" & p("messagesubject") & "|" & p("messagecontent"))
                Return "OK"
            Case "addcustomissuemobile.php"
                Dim bill As String() = seed("bill").Find(Function(b) b(3) = p("sessionnumber") And b(4) = p("billtype") And b(5) = p("billnumber"))
                If bill Is Nothing Then Return "ERRORNOSUCHBILL"
                If bill(2) = "yes" Then Return "ERRORALREADYGLOBAL"
                If user.customissues.Contains(bill(1)) Then Return "ERRORALREADYADDED"
                user.customissues.Add(bill(1))
                Return "OK"
            Case "downloadlensinfo.php"
                Return Xml(String.Concat(seed("lens").Select(Function(l) Rec("LENSINFO", El("LENSOWNERID", l(2)) & El("LENSOWNERNAME", l(3)) & El("LENSDONATEALLOWED", l(4)) & _
                    El("LENSOWNERDESCRIPTION", l(7)) & El("LENSOWNERWEBSITE", l(5)) & El("LENSCODE", l(1)) & El("LENSSUBSCRIBED", If(user.subscriptions.Contains(l(1)), "yes", "no")) & El("LENSFEATURED", l(6))))))
            Case "changelenssubscription.php"
                If Record("lens", p("lenscode")) Is Nothing Then Return "ERROR"
                user.subscriptions.Remove(p("lenscode"))
                If p("requesttype") = "subscribe" Then user.subscriptions.Add(p("lenscode"))
                Return "OK"
        End Select
        Return "ERROR"
    End Function

    ' Global bills and the custom issues this user added, filtered, sorted and paged: the
    ' unanswered and the answered bills each have their own page number.
    Private Function VoteInfo(ByVal user As User, ByVal p As NameValueCollection) As String
        Dim bills = VisibleBills(user).Where(Function(b) (p("category") = "" OrElse b(7) = p("category")) And (p("billprogress") = "all" OrElse b(8) = p("billprogress")))
        If p("sortby") = "newest" Then
            bills = bills.OrderByDescending(Function(b) Integer.Parse(b(1)))
        Else
            bills = bills.OrderByDescending(Function(b) users.Where(Function(u) u.votes.ContainsKey(b(1))).Count()).ThenByDescending(Function(b) Integer.Parse(b(1)))
        End If
        Dim shown = Page(bills.Where(Function(b) Not user.votes.ContainsKey(b(1))), p("unansweredpagenum")).Concat(Page(bills.Where(Function(b) user.votes.ContainsKey(b(1))), p("answeredpagenum")))
        Return Xml(String.Concat(shown.Select(Function(b) Rec("ISSUE", El("VOTEISSUEID", b(1)) & El("VOTETITLE", b(9)) & El("ISSUEDESCRIPTION", b(10)) & El("VOTEYEAR", b(6)) & _
            El("CATEGORY", b(7)) & El("VOTEHIGHLIGHTS", b(11)) & El("STATUS", If(user.votes.ContainsKey(b(1)), "answered", "unanswered")) & _
            El("BILLURL", b(12)) & El("FOXURL", b(13)) & El("CNNURL", b(14)) & El("ABCURL", b(15)) & String.Concat(seed("lensnote").Where(Function(n) n(2) = b(1) And user.subscriptions.Contains(n(1))).Select(Function(n) LensNote(n)))))))
    End Function

    Private Function LensNote(ByVal note As String()) As String
        Dim lens As String() = Record("lens", note(1))
        Return Rec("LENSINFO", El("LENSOWNERID", lens(2)) & El("LENSOWNERNAME", lens(3)) & El("LENSDONATEALLOWED", lens(4)) & El("LENSOWNERWEBSITE", lens(5)) & _
            El("LENSCODE", lens(1)) & El("LENSHIGHLIGHTS", note(3)) & El("LENSMOREINFOLINK", note(4)))
    End Function

    ' How often the legislator's vote casts agree with this user's votes
    Private Function RepInfo(ByVal user As User, ByVal legislator As String()) As String
        Dim agreed As New List(Of String), disagreed As New List(Of String)
        Dim skipped As Integer = 0
        For Each cast In seed("cast").Where(Function(c) c(1) = legislator(1) And user.votes.ContainsKey(c(2)))
            If cast(3) = "skipped" Then
                skipped += 1
            ElseIf cast(3) = user.votes(cast(2)) Then
                agreed.Add(Record("bill", cast(2))(9))
            Else
                disagreed.Add(Record("bill", cast(2))(9))
            End If
        Next
        Dim percent As Integer = If(agreed.Count + disagreed.Count = 0, 0, agreed.Count * 100 \ (agreed.Count + disagreed.Count))
        Return Rec("LEGISLATOR", El("GOVTRACKID", legislator(1)) & El("TITLE", legislator(3)) & El("SENATORNAME", legislator(4)) & _
            El("AGREECOUNT", agreed.Count.ToString()) & El("DISAGREECOUNT", disagreed.Count.ToString()) & El("SKIPPEDVOTES", skipped.ToString()) & _
            El("TOTALVOTES", (agreed.Count + disagreed.Count + skipped).ToString()) & El("PERCENTAGREE", percent.ToString()) & _
            El("AGREEDISSUES", String.Join(", ", agreed)) & El("DISAGREEDISSUES", String.Join(", ", disagreed)) & El("TWITTERID", legislator(5)) & El("DONATEALLOWED", legislator(6)))
    End Function

    ' Percent approving and the number of ratings, from all users' approvals of govtrackid
    Private Function Approval(ByVal percentname As String, ByVal countname As String, ByVal govtrackid As String) As String
        Dim ratings = users.Where(Function(u) u.approvals.ContainsKey(govtrackid)).Select(Function(u) u.approvals(govtrackid)).ToList()
        Dim percent As Integer = If(ratings.Count = 0, 0, ratings.Where(Function(r) r = "approve").Count() * 100 \ ratings.Count)
        Return El(percentname, percent.ToString()) & El(countname, ratings.Count.ToString())
    End Function

    Private Function VisibleBills(ByVal user As User) As IEnumerable(Of String())
        Return seed("bill").Where(Function(b) b(2) = "yes" Or user.customissues.Contains(b(1)))
    End Function

    Private Function StateLegislators(ByVal user As User) As IEnumerable(Of String())
        Return seed("legislator").Where(Function(l) l(2) = user.state)
    End Function

    Private Function Record(ByVal kind As String, ByVal id As String) As String()
        Return seed(kind).Find(Function(f) f(1) = id)
    End Function

    Private Function FindUser(ByVal email As String) As User
        Return users.Find(Function(u) u.email = email)
    End Function

    Private Shared Function UserValue(ByVal values As Dictionary(Of String, String), ByVal key As String) As String
        Return If(values.ContainsKey(key), values(key), "")
    End Function

    Private Shared Function Page(Of T)(ByVal items As IEnumerable(Of T), ByVal pagenum As String) As IEnumerable(Of T)
        Return items.Skip(Integer.Parse(pagenum) * PAGESIZE).Take(PAGESIZE)
    End Function

    Private Shared Function El(ByVal name As String, ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""
        Return "<" & name & ">" & SecurityElement.Escape(value) & "</" & name & ">"
    End Function

    Private Shared Function Rec(ByVal name As String, ByVal fields As String) As String
        Return "<" & name & ">" & fields & "</" & name & ">"
    End Function

    Private Shared Function Xml(ByVal records As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><EVVOZO>" & records & "</EVVOZO>"
    End Function
End Class
