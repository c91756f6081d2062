Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The update check against the update server stand-in, reached as a proxy, as http_proxy
''' makes the program reach it.
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Server As UpdateServer.FileServer

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "Software", "GroupMan"))
        Server = New UpdateServer.FileServer(Folder, 0)
        Dim Serving As New Threading.Thread(AddressOf Server.Run) With {.IsBackground = True}
        Serving.Start()
    End Sub

    Private Sub Serve(Version As Version)
        File.WriteAllText(Path.Combine(Folder, "Software", "GroupMan", "LatestVersionFree.txt"), Version.ToString() & vbCrLf)
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Server.Port)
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
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(Closed.LocalEndpoint, IPEndPoint).Port)
        Closed.Stop()

        Assert.False(Core.IsUpdateAvailable(True))
        Assert.ThrowsAny(Of WebException)(Function() Core.IsUpdateAvailable(False))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
        Directory.Delete(Folder, True)
    End Sub

End Class
