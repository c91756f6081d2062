' Stand-in for the update server: an HTTP server on 127.0.0.1 that answers GET with the file of
' the request's path from a folder of its own. The program reaches it through http_proxy, so a
' request may name the whole URL; only its path counts.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class FileServer

    Private ReadOnly _Listener As TcpListener
    Private ReadOnly _Root As String

    ''' <summary>Starts listening; port 0 takes a free one.</summary>
    Public Sub New(Root As String, Port As Integer)
        _Root = Root
        _Listener = New TcpListener(IPAddress.Loopback, Port)
        _Listener.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Answers requests one at a time until Stop is called.</summary>
    Public Sub Run()
        Do
            Dim Client As TcpClient
            Try
                Client = _Listener.AcceptTcpClient()
            Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                ' Stop ends a waiting Accept with a SocketException, and one not yet called with
                ' an InvalidOperationException.
                Exit Do
            End Try
            Try
                Answer(Client)
            Catch ex As IOException
                Console.WriteLine("Request failed: " & ex.Message)
            End Try
        Loop
    End Sub

    Public Sub [Stop]()
        _Listener.Stop()
    End Sub

    Private Sub Answer(Client As TcpClient)
        Using Client
            Dim Stream As NetworkStream = Client.GetStream()
            Dim Reader As New StreamReader(Stream, Encoding.ASCII)
            Dim RequestLine As String = Reader.ReadLine()
            Do While Not String.IsNullOrEmpty(Reader.ReadLine())
            Loop
            Dim Parts As String() = If(RequestLine, String.Empty).Split(" "c)
            Dim Status As String = "404 Not Found"
            Dim Body As Byte() = Encoding.ASCII.GetBytes("Not found")
            If Parts.Length < 2 OrElse Parts(0) <> "GET" Then
                Status = "400 Bad Request"
                Body = Encoding.ASCII.GetBytes("Bad request")
            Else
                Dim Target As String = Parts(1)
                If Target.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then Target = New Uri(Target).AbsolutePath
                Dim FilePath As String = Path.Combine(_Root, Uri.UnescapeDataString(Target.Split("?"c)(0)).TrimStart("/"c))
                If File.Exists(FilePath) Then
                    Status = "200 OK"
                    Body = File.ReadAllBytes(FilePath)
                End If
            End If
            Console.WriteLine(RequestLine & " - " & Status)
            Dim Head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & vbCrLf & "Content-Type: text/plain" & vbCrLf &
                                                         "Content-Length: " & Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            Stream.Write(Head, 0, Head.Length)
            Stream.Write(Body, 0, Body.Length)
        End Using
    End Sub

End Class
