<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Serves a temporary folder holding a database file over HTTP on 127.0.0.1 as the site's
' SoltaRix/ folder, and makes a fresh application folder whose settings point AppFolder and
' SiteUrl at it.
Friend Class TestSite
    Implements IDisposable

    ''' <summary>
    ''' Fixed content that downloaded files are compared against, byte for byte.
    ''' </summary>
    Public Shared ReadOnly DatabaseBytes As Byte() = Text.Encoding.ASCII.GetBytes("site database")
    ''' <summary>
    ''' Each instance gets two new temporary folders: one is served over HTTP and the other acts as
    ''' the application folder.
    ''' </summary>
    Public ReadOnly Files As String = NewFolder()
    Public ReadOnly AppDir As String = NewFolder()
    Public ReadOnly Url As String
    Private ReadOnly Listener As New Net.HttpListener

    Public Sub New()
        ' Binding port 0 lets the system pick a free loopback port. That port is released before
        ' HttpListener claims it.
        Dim Probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Probe.Start()
        ' The prefix ends with a slash, as HttpListener requires.
        Url = "http://127.0.0.1:" & CType(Probe.LocalEndpoint, Net.IPEndPoint).Port & "/SoltaRix/"
        Probe.Stop()
        IO.File.WriteAllBytes(IO.Path.Combine(Files, "SoltaRix.accde"), DatabaseBytes)
        Listener.Prefixes.Add(Url)
        Listener.Start()
        Dim Server As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        Server.Start()
        ' The shared settings path is pointed at the new folder first, so the writes below and all
        ' later settings calls use that folder's file.
        ConfigFile = AppDir & "\SoltaRix.xml"
        LoadConfigFile()
        WriteSetting(Key("Default Values", "AppFolder"), AppDir)
        WriteSetting(Key("Default Values", "SiteUrl"), Url)
    End Sub

    Public Shared Function Key(ByVal Section As String, ByVal Name As String) As String
        Return String.Join(CP, "Software", "Contoso Ltd", "ValdaZo", Section, Name)
    End Function

    Public Shared Function StartWindow() As frmMain
        Dim Failure As Exception = Nothing
        ' Records any exception that is reported through Application.ThreadException while Show
        ' runs, which includes the form's Load handler.
        Dim Handler As Threading.ThreadExceptionEventHandler = Sub(sender, e) Failure = e.Exception
        Dim Window As New frmMain
        AddHandler Application.ThreadException, Handler
        Window.Show()
        RemoveHandler Application.ThreadException, Handler
        ' The failure is rethrown wrapped, so the test stops here instead of using a half-loaded
        ' window.
        If Failure IsNot Nothing Then Throw New InvalidOperationException("The window failed to load.", Failure)
        Return Window
    End Function

    Private Shared Function NewFolder() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' Runs on a background thread and answers one request at a time until the listener is closed.
    ''' </summary>
    Private Sub Serve()
        Try
            Do
                Dim Context = Listener.GetContext()
                ' Only the last path segment is used, so any URL under the prefix maps to a file
                ' in Files by name. Missing files get 404.
                Dim FilePath = IO.Path.Combine(Files, IO.Path.GetFileName(Context.Request.Url.AbsolutePath))
                If IO.File.Exists(FilePath) Then
                    Dim Bytes = IO.File.ReadAllBytes(FilePath)
                    Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                Else
                    Context.Response.StatusCode = 404
                End If
                Context.Response.Close()
            Loop
        Catch ex As Exception                                   'Listener stopped
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing makes the blocked GetContext throw, which ends Serve. Tests call this early to
        ' simulate the site being down.
        Listener.Close()
    End Sub
End Class
