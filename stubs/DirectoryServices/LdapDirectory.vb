' Stand-in for Active Directory: the directory itself, read from an LDIF file (RFC 2849) whose
' path is in the environment variable DIRECTORY_LDIF, else directory.ldif beside this assembly.
' The first entry is the domain root. Values are kept as the file holds them and converted as
' ADSI returns them; memberOf is worked out from the groups' member values.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Security.Principal
Imports System.Text

Namespace System.DirectoryServices

    Friend Class DirectoryObject
        Public Dn As String
        Public ReadOnly Attributes As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
    End Class

    Friend Class LdapDirectory

        Public Shared ReadOnly SyncRoot As New Object
        Private Shared ReadOnly IntegerAttributes As String() = {"userAccountControl", "primaryGroupID", "sAMAccountType", "groupType"}

        Public ReadOnly Entries As New List(Of DirectoryObject)
        Private ReadOnly _Header As New List(Of String)
        Private _FilePath As String

        Public Shared Function FilePath() As String
            Dim Configured As String = Environment.GetEnvironmentVariable("DIRECTORY_LDIF")
            If Not String.IsNullOrEmpty(Configured) Then Return Configured
            Return Path.Combine(Path.GetDirectoryName(GetType(LdapDirectory).Assembly.Location), "directory.ldif")
        End Function

        Public Shared Function Load() As LdapDirectory
            Dim Directory As New LdapDirectory With {._FilePath = FilePath()}
            Dim Lines As New List(Of String)
            SyncLock SyncRoot
                For Each Line As String In File.ReadAllLines(Directory._FilePath)
                    ' A line that starts with a space continues the one before it.
                    If Line.StartsWith(" ") AndAlso Lines.Count > 0 Then
                        Lines(Lines.Count - 1) &= Line.Substring(1)
                    Else
                        Lines.Add(Line)
                    End If
                Next
            End SyncLock
            Dim Current As DirectoryObject = Nothing
            For Each Line As String In Lines
                If Line.StartsWith("#") Then
                    If Directory.Entries.Count = 0 AndAlso Current Is Nothing Then Directory._Header.Add(Line)
                    Continue For
                End If
                If Line.Trim() = String.Empty Then
                    Current = Nothing
                    Continue For
                End If
                Dim Colon As Integer = Line.IndexOf(":"c)
                If Colon < 1 Then Throw New InvalidDataException("Not an LDIF line: " & Line)
                Dim Name As String = Line.Substring(0, Colon)
                Dim Value As String
                If Line.Length > Colon + 1 AndAlso Line(Colon + 1) = ":"c Then
                    Value = Encoding.UTF8.GetString(Convert.FromBase64String(Line.Substring(Colon + 2).Trim()))
                Else
                    Value = Line.Substring(Colon + 1).TrimStart(" "c)
                End If
                If Current Is Nothing Then
                    ' RFC 2849 allows a "version: 1" line before the first entry, but here any
                    ' first line other than dn raises InvalidDataException.
                    If Not Name.Equals("dn", StringComparison.OrdinalIgnoreCase) Then Throw New InvalidDataException("An LDIF entry must start with dn: " & Line)
                    Current = New DirectoryObject With {.Dn = Value}
                    Directory.Entries.Add(Current)
                    Continue For
                End If
                If Not Current.Attributes.ContainsKey(Name) Then Current.Attributes.Add(Name, New List(Of String))
                Current.Attributes(Name).Add(Value)
            Next
            If Directory.Entries.Count = 0 Then Throw New InvalidDataException("The directory file " & Directory._FilePath & " holds no entries")
            Return Directory
        End Function

        Public Sub Save()
            Dim Text As New StringBuilder()
            For Each Line As String In _Header
                Text.AppendLine(Line)
            Next
            For Each Entry As DirectoryObject In Entries
                Text.AppendLine()
                Text.AppendLine(LdifLine("dn", Entry.Dn))
                For Each Attribute As KeyValuePair(Of String, List(Of String)) In Entry.Attributes
                    For Each Value As String In Attribute.Value
                        Text.AppendLine(LdifLine(Attribute.Key, Value))
                    Next
                Next
            Next
            SyncLock SyncRoot
                File.WriteAllText(_FilePath, Text.ToString())
            End SyncLock
        End Sub

        Private Shared Function LdifLine(Name As String, Value As String) As String
            ' Values that are not plain ASCII, or that start with a character LDIF reserves, are
            ' written as base64.
            If Value.Length > 0 AndAlso (" :<".Contains(Value(0)) OrElse Value.EndsWith(" ") OrElse Value.Any(Function(c) AscW(c) < 32 OrElse AscW(c) > 126)) Then
                Return Name & ":: " & Convert.ToBase64String(Encoding.UTF8.GetBytes(Value))
            End If
            Return Name & ": " & Value
        End Function

        Public ReadOnly Property Root As DirectoryObject
            Get
                Return Entries(0)
            End Get
        End Property

        Public Function Find(Dn As String) As DirectoryObject
            Return Entries.FirstOrDefault(Function(e) String.Equals(e.Dn, Dn, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The names of the attributes an entry has, memberOf included.</summary>
        Public Function AttributeNames(Entry As DirectoryObject) As List(Of String)
            Dim Names As New List(Of String)(Entry.Attributes.Keys)
            If RawValues(Entry, "memberOf").Count > 0 Then Names.Add("memberOf")
            Return Names
        End Function

        ''' <summary>An attribute's values as the file holds them.</summary>
        Public Function RawValues(Entry As DirectoryObject, Name As String) As List(Of String)
            If Name.Equals("memberOf", StringComparison.OrdinalIgnoreCase) Then
                Return Entries.Where(Function(g) g.Attributes.ContainsKey("member") AndAlso
                                         g.Attributes("member").Contains(Entry.Dn, StringComparer.OrdinalIgnoreCase)) _
                              .Select(Function(g) g.Dn).ToList()
            End If
            If Entry.Attributes.ContainsKey(Name) Then Return Entry.Attributes(Name)
            Return New List(Of String)
        End Function

        ''' <summary>An attribute's values as ADSI returns them.</summary>
        Public Function Values(Entry As DirectoryObject, Name As String) As Object()
            Return RawValues(Entry, Name).Select(Function(v) ToAdsiValue(Name, v)).ToArray()
        End Function

        Private Shared Function ToAdsiValue(Name As String, Value As String) As Object
            If Name.Equals("objectSid", StringComparison.OrdinalIgnoreCase) Then
                Dim Sid As New SecurityIdentifier(Value)
                Dim Bytes(Sid.BinaryLength - 1) As Byte
                Sid.GetBinaryForm(Bytes, 0)
                Return Bytes
            End If
            If Name.Equals("whenCreated", StringComparison.OrdinalIgnoreCase) OrElse Name.Equals("whenChanged", StringComparison.OrdinalIgnoreCase) Then
                Return DateTime.ParseExact(Value, "yyyyMMddHHmmss.0Z", CultureInfo.InvariantCulture, DateTimeStyles.AssumeUniversal Or DateTimeStyles.AdjustToUniversal)
            End If
            ' Only the four listed names become Integer. Every other attribute, objectGUID
            ' included, comes back as a string, whereas ADSI returns objectGUID as a byte array.
            If IntegerAttributes.Contains(Name, StringComparer.OrdinalIgnoreCase) Then Return Integer.Parse(Value, CultureInfo.InvariantCulture)
            Return Value
        End Function

        ''' <summary>
        ''' Turns an RFC 4515 filter into a test of one entry: &amp;, |, equality, presence and
        ''' substrings, with \XX escapes. Names and string values compare case-insensitively;
        ''' objectSid compares as bytes.
        ''' </summary>
        Public Function ParseFilter(Filter As String) As Func(Of DirectoryObject, Boolean)
            Try
                Dim Position As Integer = 0
                Dim Test As Func(Of DirectoryObject, Boolean) = ParseTerm(Filter.Trim(), Position)
                If Position = Filter.Trim().Length Then Return Test
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is FormatException
            End Try
            Throw New ArgumentException("The (" & Filter & ") search filter is invalid.")
        End Function

        ''' <summary>
        ''' Negation is not supported. In (!(cn=x)), the text !(cn=x reaches ParseItem, which
        ''' rejects it because it holds a parenthesis, so the whole filter is reported invalid;
        ''' Active Directory accepts such a filter.
        ''' </summary>
        Private Function ParseTerm(Filter As String, ByRef Position As Integer) As Func(Of DirectoryObject, Boolean)
            If Filter(Position) <> "("c Then Throw New ArgumentException("( expected")
            Position += 1
            Dim Test As Func(Of DirectoryObject, Boolean)
            Select Case Filter(Position)
                Case "&"c, "|"c
                    Dim IsAnd As Boolean = Filter(Position) = "&"c
                    Position += 1
                    Dim Terms As New List(Of Func(Of DirectoryObject, Boolean))
                    Do While Filter(Position) = "("c
                        Terms.Add(ParseTerm(Filter, Position))
                    Loop
                    If Terms.Count = 0 Then Throw New ArgumentException("empty list")
                    If IsAnd Then
                        Test = Function(e) Terms.All(Function(t) t(e))
                    Else
                        Test = Function(e) Terms.Any(Function(t) t(e))
                    End If
                Case Else
                    Dim Close As Integer = Filter.IndexOf(")"c, Position)
                    Test = ParseItem(Filter.Substring(Position, Close - Position))
                    Position = Close
            End Select
            If Filter(Position) <> ")"c Then Throw New ArgumentException(") expected")
            Position += 1
            Return Test
        End Function

        Private Function ParseItem(Item As String) As Func(Of DirectoryObject, Boolean)
            ' The operators >=, <= and ~= are not recognised. In (cn>=a), the name becomes "cn>"
            ' and the value "a", so the item only matches an attribute literally named cn> instead
            ' of comparing values.
            Dim Equals As Integer = Item.IndexOf("="c)
            If Equals < 1 OrElse Item.IndexOfAny("()".ToCharArray()) >= 0 Then Throw New ArgumentException("bad item")
            Dim Name As String = Item.Substring(0, Equals)
            Dim Value As String = Item.Substring(Equals + 1)
            If Value = "*" Then Return Function(e) RawValues(e, Name).Count > 0
            Dim Pieces As String() = Value.Split("*"c).Select(Function(p) Encoding.UTF8.GetString(Unescape(p))).ToArray()
            If Pieces.Length = 1 Then
                If Name.Equals("objectSid", StringComparison.OrdinalIgnoreCase) Then
                    Dim Bytes As Byte() = Unescape(Value)
                    Return Function(e) Values(e, Name).Any(Function(v) CType(v, Byte()).SequenceEqual(Bytes))
                End If
                Return Function(e) RawValues(e, Name).Any(Function(v) String.Equals(v, Pieces(0), StringComparison.OrdinalIgnoreCase))
            End If
            Return Function(e) RawValues(e, Name).Any(Function(v) MatchesSubstrings(v, Pieces))
        End Function

        Private Shared Function MatchesSubstrings(Value As String, Pieces As String()) As Boolean
            Dim Last As Integer = Pieces.Length - 1
            If Not Value.StartsWith(Pieces(0), StringComparison.OrdinalIgnoreCase) Then Return False
            Dim Position As Integer = Pieces(0).Length
            For i As Integer = 1 To Last - 1
                Dim Found As Integer = Value.IndexOf(Pieces(i), Position, StringComparison.OrdinalIgnoreCase)
                If Found < 0 Then Return False
                Position = Found + Pieces(i).Length
            Next
            Return Value.Length - Position >= Pieces(Last).Length AndAlso Value.EndsWith(Pieces(Last), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>Turns a filter value's \XX escapes into the bytes they stand for.</summary>
        Private Shared Function Unescape(Value As String) As Byte()
            Dim Bytes As New List(Of Byte)
            Dim i As Integer = 0
            Do While i < Value.Length
                If Value(i) = "\"c Then
                    Bytes.Add(Byte.Parse(Value.Substring(i + 1, 2), NumberStyles.HexNumber))
                    i += 3
                Else
                    Bytes.AddRange(Encoding.UTF8.GetBytes(Value(i)))
                    i += 1
                End If
            Loop
            Return Bytes.ToArray()
        End Function

    End Class

End Namespace
