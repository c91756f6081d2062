' Handles application-level events. At startup the command line can switch on the debug log, and
' both a normal shutdown and any unhandled exception are written to that log.
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' /debug on the command line turns on the debug log before anything is written to it.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            For Each Argument As String In e.CommandLine
                ' The comparison ignores case, so "/DEBUG" matches too; other arguments are
                ' ignored.
                If String.Compare(Argument, "/debug", True) = 0 Then Global.GroupManager.Log.DebugEnabled = True
            Next
        End Sub

        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            Global.GroupManager.Log.WriteDebugEntry("Application closing gracefully")
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' ToString gives the exception type, message and stack trace, so the full error lands
            ' under the banner.
            Global.GroupManager.Log.WriteDebugEntry("**** UNEXPECTED ERROR ****" & vbCrLf & e.Exception.ToString())
        End Sub

    End Class

End Namespace
