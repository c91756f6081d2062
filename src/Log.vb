' Appends timestamped debug lines to a text file in a per-user application data folder, but only
' when DebugEnabled is set. Writes from several threads are serialised through the shared Lock
' object, and the folder is created on demand before each write.
Imports System.IO
Imports System.Windows.Forms
Imports System.Threading

Class Log
    Public Shared Lock As New Object
    Public Shared Property AppDataPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Prinovan\GroupManagerFree")
    Public Shared Property DebugEnabled As Boolean
    Public Shared Sub WriteDebugEntry(ByVal message As String)
        If DebugEnabled Then
            SyncLock (Lock)
                CreateAppDataFolder()
                Try
                    ' Each line holds the time, the current thread's name and the trimmed message;
                    ' the final True appends instead of overwriting.
                    My.Computer.FileSystem.WriteAllText(Path.Combine(AppDataPath, "GroupManagerFreeDebug.txt"), Now.ToString & " - " & System.Threading.Thread.CurrentThread.Name & " - " & message.Trim & vbCrLf, True)
                Catch ex As Exception
                    ' The rethrown exception carries only the original message text, with no inner
                    ' exception attached.
                    Throw New ApplicationException("Error writing to debug log file: " & ex.Message)
                End Try
            End SyncLock
        End If
    End Sub
    Public Shared Sub CreateAppDataFolder()
        Try
            If IO.Directory.Exists(AppDataPath) = False Then
                IO.Directory.CreateDirectory(AppDataPath)
            End If
        Catch ex As Exception
            Throw New ApplicationException("Error creating application data folder (" & AppDataPath & ") : " & ex.Message)
        End Try
    End Sub
End Class
