' Stand-in for the update server: UpdateServer.exe [port] [folder] serves the folder (default
' wwwroot beside this program) on http://127.0.0.1:port/ (default 8080).
Imports System.IO

Module Program

    Sub Main(Args As String())
        Dim Port As Integer = If(Args.Length > 0, Integer.Parse(Args(0)), 8080)
        Dim Root As String = If(Args.Length > 1, Args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wwwroot"))
        Dim Server As New FileServer(Root, Port)
        Console.WriteLine("Serving " & Root & " on http://127.0.0.1:" & Server.Port & "/")
        Server.Run()
    End Sub

End Module
