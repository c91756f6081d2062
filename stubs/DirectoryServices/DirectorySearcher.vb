' Stand-in for Active Directory: subtree searches of the LDIF directory below the search root.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Linq

Namespace System.DirectoryServices

    Public Class DirectorySearcher
        Implements IDisposable

        Private ReadOnly _SearchRoot As DirectoryEntry

        Public Sub New(SearchRoot As DirectoryEntry)
            _SearchRoot = SearchRoot
        End Sub

        Public Property Filter As String = "(objectClass=*)"

        ''' <summary>Accepted; the directory is small enough to answer in one page.</summary>
        Public Property PageSize As Integer

        ''' <summary>The attributes each result carries; empty means all.</summary>
        Public ReadOnly Property PropertiesToLoad As New StringCollection()

        Public Function FindOne() As SearchResult
            Using Results As SearchResultCollection = FindAll()
                If Results.Count = 0 Then Return Nothing
                Return Results(0)
            End Using
        End Function

        Public Function FindAll() As SearchResultCollection
            Dim RootDn As String = _SearchRoot.Dn
            Dim Directory As LdapDirectory = LdapDirectory.Load()
            Dim Test As Func(Of DirectoryObject, Boolean) = Directory.ParseFilter(Filter)
            Dim Results As New List(Of SearchResult)
            For Each Entry As DirectoryObject In Directory.Entries
                If Not (String.Equals(Entry.Dn, RootDn, StringComparison.OrdinalIgnoreCase) OrElse
                        Entry.Dn.EndsWith("," & RootDn, StringComparison.OrdinalIgnoreCase)) Then Continue For
                If Not Test(Entry) Then Continue For
                ' Real search results always carry an adspath property besides those asked for.
                ' The results built here hold only the entry's own attributes and memberOf, so
                ' adspath is absent unless the file lists it.
                Dim Properties As New ResultPropertyCollection()
                For Each Name As String In Directory.AttributeNames(Entry)
                    If PropertiesToLoad.Count = 0 OrElse PropertiesToLoad.Cast(Of String)().Contains(Name, StringComparer.OrdinalIgnoreCase) Then
                        Properties.Add(Name, Directory.Values(Entry, Name))
                    End If
                Next
                Results.Add(New SearchResult("LDAP://" & Entry.Dn.Replace("/", "\/"), Properties))
            Next
            Return New SearchResultCollection(Results)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class SearchResult

        Friend Sub New(Path As String, Properties As ResultPropertyCollection)
            Me.Path = Path
            Me.Properties = Properties
        End Sub

        Public ReadOnly Property Path As String
        Public ReadOnly Property Properties As ResultPropertyCollection

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry(Path)
        End Function

    End Class

    Public Class SearchResultCollection
        Implements IEnumerable, IDisposable

        Private ReadOnly _Results As List(Of SearchResult)

        Friend Sub New(Results As List(Of SearchResult))
            _Results = Results
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Results.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As SearchResult
            Get
                Return _Results(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Results.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class ResultPropertyCollection

        Private ReadOnly _Values As New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)

        Friend Sub Add(Name As String, Values As Object())
            _Values(Name) = Values
        End Sub

        ''' <summary>An attribute the result does not carry gives an empty collection.</summary>
        Default Public ReadOnly Property Item(Name As String) As ResultPropertyValueCollection
            Get
                If _Values.ContainsKey(Name) Then Return New ResultPropertyValueCollection(_Values(Name))
                Return New ResultPropertyValueCollection(New Object() {})
            End Get
        End Property

        Public Function Contains(PropertyName As String) As Boolean
            Return _Values.ContainsKey(PropertyName)
        End Function

    End Class

    Public Class ResultPropertyValueCollection
        Inherits ReadOnlyCollection(Of Object)

        Friend Sub New(Values As Object())
            MyBase.New(Values)
        End Sub

    End Class

End Namespace
