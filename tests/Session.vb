Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports EvvoZo_Windows

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test's world: a fresh stand-in service that the client reaches through its proxy setting, a
''' fresh settings folder, Module1's values as the program starts with them, and a timer that answers
''' every message box and keeps its text. The test runs on a thread of its own, as the program's UI
''' thread, so that the forms' default instances are new for each test.
''' </summary>
Public Class Session
    Public Server As Global.VVServer.VVServer
    Public Messages As New List(Of String)
    Public ConfigFolder As String
    Public Port As Integer
    Private answerer As New System.Windows.Forms.Timer()

    Public Shared Sub Run(ByVal test As Action(Of Session))
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Dim s As New Session()
                                 Try
                                     test(s)
                                 Catch ex As Exception
                                     failure = ex
                                 Finally
                                     s.Close()
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub New()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Server = New Global.VVServer.VVServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.txt"))
        Server.Start(Port)
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", Port)

        ConfigFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(ConfigFolder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", ConfigFolder)

        uniqueID = Nothing
        fbsynced = False
        profileExists = False
        needVoteSummaryUpdate = False
        myCategories = Nothing
        myVoteTitles = Nothing
        currentCommentFilter = SHOW_GLOBAL_COMMENTS
        currentAnsweredPageNum = 0
        currentUnansweredPageNum = 0

        answerer.Interval = 50
        AddHandler answerer.Tick, AddressOf AnswerMessageBoxes
        answerer.Start()
    End Sub

    'Mono's message box form keeps its text in the field msgbox_text
    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If box.GetType().Name = "MessageBoxForm" Then
                Messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                box.Close()
            End If
        Next
    End Sub

    Private Sub Close()
        answerer.Stop()
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            open.Dispose()
        Next
        Server.Stop()
        Directory.Delete(ConfigFolder, True)
    End Sub

    Public ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(ConfigFolder, "vvsettings.xml")
        End Get
    End Property

    Public Function User(ByVal email As String) As Global.VVServer.VVServer.User
        Return Server.users.Find(Function(u) u.email = email)
    End Function

    ''' <summary>Logs in on Form1 as a user does; returns the main window it opens.</summary>
    Public Function LogIn(ByVal email As String, ByVal password As String) As Form3
        Dim start As Form1 = EvvoZo_Windows.My.MyProject.Forms.Form1
        start.Show()
        start.emailVerfiedTextbox.Text = email
        start.passwordVerfiedTextbox.Text = password
        start.loginAlreadyVerfiedButton.PerformClick()
        Return EvvoZo_Windows.My.MyProject.Forms.Form3
    End Function

    Public Shared Sub ClickLink(ByVal link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    Public Shared Function Texts(ByVal list As Control) As List(Of String)
        Return list.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToList()
    End Function
End Class
