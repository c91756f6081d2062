Imports System.IO

''' <summary>
''' Starts the program as its users do, with /debug, and reads what it logs; the window is left
''' open and the program is ended when the log shows the outcome.
''' </summary>
Public Class ProgramTests
    Inherits DirectoryTest

    ''' <summary>
    ''' Runs the built program under mono with a temporary home, so its settings and debug log land
    ''' in that folder's .config. DIRECTORY_LDIF points it at this test's directory copy, and USER
    ''' gives the login name.
    ''' </summary>
    Private Function StartAndReadLog(User As String, Outcome As String) As String
        Dim Home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Info As New ProcessStartInfo("mono", """" & GetType(Core).Assembly.Location & """ /debug") With {.UseShellExecute = False}
        Info.EnvironmentVariables("USER") = User
        Info.EnvironmentVariables("DIRECTORY_LDIF") = DirectoryFile
        Info.EnvironmentVariables("HOME") = Home
        Info.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(Home, ".config")
        ' The proxy points at loopback, so the update check never leaves this machine.
        Info.EnvironmentVariables("http_proxy") = "http://127.0.0.1:9"
        Dim LogFile As String = Path.Combine(Home, ".config", "Prinovan", "GroupManagerFree", "GroupManagerFreeDebug.txt")
        Dim Text As String = String.Empty
        Using Program As Process = Process.Start(Info)
            ' Rereads the log each pass until it holds Outcome; after 20 seconds Text keeps the
            ' last read and the caller's assert fails.
            Pump(Function()
                     If File.Exists(LogFile) Then Text = File.ReadAllText(LogFile)
                     Return Text.Contains(Outcome)
                 End Function)
            ' The program is killed rather than closed, since its window stays open.
            Program.Kill()
            Program.WaitForExit()
        End Using
        Directory.Delete(Home, True)
        Return Text
    End Function

    <Fact>
    Public Sub Start_FindsTheUsersManagedGroups()
        Assert.Contains("LDAP query complete. 2 group(s) found", StartAndReadLog("test.manager", "group(s) found"))
    End Sub

    <Fact>
    Public Sub Start_UserNotInDirectory_EndsInAnError()
        Assert.Contains("Error encountered in GetManagedGroups method: No user with the username nobody could be found in the domain",
                        StartAndReadLog("nobody", "GetManagedGroups method"))
    End Sub

End Class
