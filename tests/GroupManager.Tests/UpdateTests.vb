Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The update check against the update server stand-in, reached as a proxy, as http_proxy
''' makes the program reach it.
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    ''' <summary>The update check's host: Mono keeps a connection point for each host and proxy.</summary>
    Private Shared ReadOnly UpdateHost As New Uri("http://downloads.example/")

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Server As UpdateServer.FileServer
    Private ReadOnly Serving As Threading.Thread
    Private ReadOnly IdleTime As Integer = ServicePointManager.MaxServicePointIdleTime
    ''' <summary>For each connection point the checks used, whether Mono has let it go.</summary>
    Private ReadOnly Released As New List(Of Func(Of Boolean))

    Public Sub New()
        ' A connection point keeps timers until it has been idle this long; a short time lets
        ' Dispose wait for them, which an application domain must not be unloaded with.
        ServicePointManager.MaxServicePointIdleTime = 10
        Directory.CreateDirectory(Path.Combine(Folder, "Software", "GroupMan"))
        Server = New UpdateServer.FileServer(Folder, 0)
        Serving = New Threading.Thread(AddressOf Server.Run) With {.IsBackground = True}
        Serving.Start()
    End Sub

    ''' <summary>
    ''' Points the update check at a proxy on Port, on a new connection point: one still winding
    ''' down from an earlier check would cancel the request.
    ''' </summary>
    Private Sub UseProxy(Port As Integer)
        WaitUntilReleased()
        Dim Proxy As New WebProxy("http://127.0.0.1:" & Port)
        WebRequest.DefaultWebProxy = Proxy
        Dim Point As ServicePoint = ServicePointManager.FindServicePoint(UpdateHost, Proxy)
        Released.Add(Function() ServicePointManager.FindServicePoint(UpdateHost, Proxy) IsNot Point)
    End Sub

    Private Sub WaitUntilReleased()
        DirectoryTest.Pump(Function() Released.All(Function(IsReleased) IsReleased()))
    End Sub

    Private Sub Serve(Version As Version)
        File.WriteAllText(Path.Combine(Folder, "Software", "GroupMan", "LatestVersionFree.txt"), Version.ToString() & vbCrLf)
        UseProxy(Server.Port)
    End Sub

    <Fact>
    Public Sub IsUpdateAvailable_ComparesTheServedVersionWithTheProgramsOwn()
        Dim Own As Version = GetType(Core).Assembly.GetName().Version

        Serve(New Version(Own.Major, Own.Minor + 1, 0, 0))
        Assert.True(Core.IsUpdateAvailable(False))
        Serve(Own)
        Assert.False(Core.IsUpdateAvailable(False))
    End Sub

    <Fact>
    Public Sub IsUpdateAvailable_WhenNothingAnswers_IsFalseSilentlyAndFailsOtherwise()
        Dim Closed As New TcpListener(IPAddress.Loopback, 0)
        Closed.Start()
        Dim Port As Integer = CType(Closed.LocalEndpoint, IPEndPoint).Port
        Closed.Stop()

        UseProxy(Port)
        Assert.False(Core.IsUpdateAvailable(True))
        UseProxy(Port)
        Assert.ThrowsAny(Of WebException)(Function() Core.IsUpdateAvailable(False))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
        Serving.Join()
        WaitUntilReleased()
        ServicePointManager.MaxServicePointIdleTime = IdleTime
        Directory.Delete(Folder, True)
    End Sub

End Class
