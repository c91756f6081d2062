' Stand-in for Active Directory: the binding flags that DirectoryEntry accepts. The LDIF
' directory has no credentials, so they are only kept.
Namespace System.DirectoryServices

    <Flags()>
    Public Enum AuthenticationTypes
        Secure = 1
    End Enum

End Namespace
