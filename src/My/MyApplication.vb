Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Not raised when the application ends abnormally, so this entry marks a normal exit.
        ''' </summary>
        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            Global.GroupManager.Log.WriteDebugEntry("Application closing gracefully")
        End Sub

        ''' <summary>
        ''' ExitApplication keeps its default, so the application still exits after the error is
        ''' logged.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Global.GroupManager.Log.WriteDebugEntry("**** UNEXPECTED ERROR ****" & vbCrLf & e.Exception.ToString())
        End Sub

    End Class

End Namespace
