' Stand-in for Active Directory: the current domain is the root entry of the LDIF directory.
Namespace System.DirectoryServices.ActiveDirectory

    Public Class Domain
        Implements IDisposable

        Public Shared Function GetCurrentDomain() As Domain
            Return New Domain()
        End Function

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
