' Stand-in for Active Directory: an entry of the LDIF directory, bound by DN on first use.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace System.DirectoryServices

    Public Class DirectoryEntry
        Implements IDisposable

        ' Nothing stands for the domain root.
        Private ReadOnly _Dn As String
        Private _Directory As LdapDirectory
        Private _Entry As DirectoryObject

        ''' <summary>The domain root.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Binds to "LDAP://" and a DN, in which "\/" stands for "/".</summary>
        Public Sub New(Path As String)
            If Path.StartsWith("LDAP://", StringComparison.OrdinalIgnoreCase) Then Path = Path.Substring(7)
            _Dn = Path.Replace("\/", "/")
        End Sub

        ''' <summary>Wraps an object that Invoke("Members") yields.</summary>
        Public Sub New(AdsObject As Object)
            _Dn = DirectCast(AdsObject, DirectoryObject).Dn
        End Sub

        Public Property AuthenticationType As AuthenticationTypes = AuthenticationTypes.Secure

        Public ReadOnly Property Path As String
            Get
                Return "LDAP://" & If(_Dn, Bind().Dn).Replace("/", "\/")
            End Get
        End Property

        Public ReadOnly Property Properties As PropertyCollection
            Get
                Dim Entry As DirectoryObject = Bind()
                Return New PropertyCollection(_Directory, Entry)
            End Get
        End Property

        ''' <summary>The most specific objectClass, the last one listed.</summary>
        Public ReadOnly Property SchemaClassName As String
            Get
                Dim Entry As DirectoryObject = Bind()
                Return _Directory.RawValues(Entry, "objectClass").LastOrDefault()
            End Get
        End Property

        Friend ReadOnly Property Dn As String
            Get
                Return Bind().Dn
            End Get
        End Property

        Private Function Bind() As DirectoryObject
            If _Entry Is Nothing Then
                _Directory = LdapDirectory.Load()
                _Entry = If(_Dn Is Nothing, _Directory.Root, _Directory.Find(_Dn))
                If _Entry Is Nothing Then Throw New COMException("There is no such object on the server.", &H80072030)
            End If
            Return _Entry
        End Function

        ''' <summary>
        ''' The native group methods Members, IsMember, Add and Remove, run on the directory as it
        ''' now is. A failure reaches the caller as a TargetInvocationException.
        ''' </summary>
        Public Function Invoke(MethodName As String, ParamArray Args As Object()) As Object
            Dim GroupDn As String = Bind().Dn
            SyncLock LdapDirectory.SyncRoot
                Dim Directory As LdapDirectory = LdapDirectory.Load()
                Try
                    Dim Group As DirectoryObject = Directory.Find(GroupDn)
                    If Group Is Nothing Then Throw New COMException("There is no such object on the server.", &H80072030)
                    If Not Group.Attributes.ContainsKey("member") Then Group.Attributes.Add("member", New List(Of String))
                    Dim Members As List(Of String) = Group.Attributes("member")
                    If MethodName.Equals("Members", StringComparison.OrdinalIgnoreCase) Then
                        Return Members.Select(Function(m) Directory.Find(m)).Where(Function(m) m IsNot Nothing).ToList()
                    End If
                    Dim MemberDn As String = New DirectoryEntry(CStr(Args(0)))._Dn
                    Dim Index As Integer = Members.FindIndex(Function(m) String.Equals(m, MemberDn, StringComparison.OrdinalIgnoreCase))
                    Select Case MethodName.ToLowerInvariant()
                        Case "ismember"
                            Return Index >= 0
                        Case "add"
                            Dim Member As DirectoryObject = Directory.Find(MemberDn)
                            If Member Is Nothing Then Throw New COMException("There is no such object on the server.", &H80072030)
                            If Index >= 0 Then Throw New COMException("The object already exists.", &H80071392)
                            Members.Add(Member.Dn)
                        Case "remove"
                            If Index < 0 Then Throw New COMException("The server is unwilling to process the request.", &H80072035)
                            Members.RemoveAt(Index)
                        Case Else
                            Throw New COMException("Unknown name.", &H80020006)
                    End Select
                    If Members.Count = 0 Then Group.Attributes.Remove("member")
                    Directory.Save()
                    Return Nothing
                Catch ex As Exception
                    Throw New TargetInvocationException(ex)
                End Try
            End SyncLock
        End Function

        ''' <summary>
        ''' This does nothing here, while the real Dispose releases the underlying ADSI object.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class PropertyCollection

        Private ReadOnly _Directory As LdapDirectory
        Private ReadOnly _Entry As DirectoryObject

        Friend Sub New(Directory As LdapDirectory, Entry As DirectoryObject)
            _Directory = Directory
            _Entry = Entry
        End Sub

        Default Public ReadOnly Property Item(PropertyName As String) As PropertyValueCollection
            Get
                Return New PropertyValueCollection(_Directory.Values(_Entry, PropertyName))
            End Get
        End Property

        Public Function Contains(PropertyName As String) As Boolean
            Return _Directory.RawValues(_Entry, PropertyName).Count > 0
        End Function

    End Class

    ''' <summary>
    ''' This collection is read-only in this stub: Value has no setter and the values cannot be
    ''' changed. The real PropertyValueCollection accepts edits that CommitChanges writes back.
    ''' </summary>
    Public Class PropertyValueCollection
        Inherits ReadOnlyCollection(Of Object)

        Friend Sub New(Values As Object())
            MyBase.New(Values)
        End Sub

        ''' <summary>Nothing, the one value, or an array of them all.</summary>
        Public ReadOnly Property Value As Object
            Get
                If Count = 0 Then Return Nothing
                If Count = 1 Then Return Me(0)
                Return Me.ToArray()
            End Get
        End Property

    End Class

End Namespace
