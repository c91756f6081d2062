' Searches the current domain for users, contacts or groups whose names start with a given text
' and turns each hit into a ManagedGroupMember. FindObjectsInDomain builds one LDAP filter from a
' FindMemberArgs, runs a paged DirectorySearcher, and copies each result's attributes into a new
' instance. It skips any object lacking cn, distinguishedName or objectClass. The IComparable
' implementation lets a list of results be sorted by name.
Imports System.DirectoryServices

''' <summary>
''' Holds what the group editing code needs about one directory object: display text, its kind, its
''' DN for membership changes, and account status for users.
''' </summary>
Friend Class ManagedGroupMember
    Implements IComparable(Of ManagedGroupMember)

    Private _Name As String = String.Empty
    ''' <summary>
    ''' Holds text rather than a flag: "Yes" or "No" for users whose userAccountControl is read,
    ''' "Unknown" for users without a usable value, and "N/A" for contacts and groups.
    ''' </summary>
    Private _Disabled As String = String.Empty
    Private _Description As String = String.Empty
    Private _Type As MemberType
    Private _DistinguishedName As String = String.Empty
    Private _IsPrimaryGroup As Boolean = False
    ''' <summary>
    ''' Stays 0 unless the object is classed as a user and carries a primaryGroupID attribute.
    ''' </summary>
    Private _PrimaryGroupID As Integer
    Private _DisplayName As String = String.Empty

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Disabled() As String
        Get
            Return _Disabled
        End Get
        Set(ByVal value As String)
            _Disabled = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property Type() As MemberType
        Get
            Return _Type
        End Get
        Set(ByVal value As MemberType)
            _Type = value
        End Set
    End Property

    Public Property DistinguishedName() As String
        Get
            Return _DistinguishedName
        End Get
        Set(ByVal value As String)
            _DistinguishedName = value
        End Set
    End Property

    Public Property IsPrimaryGroup() As Boolean
        Get
            Return _IsPrimaryGroup
        End Get
        Set(ByVal value As Boolean)
            _IsPrimaryGroup = value
        End Set
    End Property

    Public Property PrimaryGroupID() As Integer
        Get
            Return _PrimaryGroupID
        End Get
        Set(ByVal value As Integer)
            _PrimaryGroupID = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal value As String)
            _DisplayName = value
        End Set
    End Property

    ''' <summary>
    ''' The values start at 1, so a FindMemberArgs whose Type was never set holds 0, matches no
    ''' branch in FindObjectsInDomain and leads to the exception there.
    ''' </summary>
    Public Enum MemberType
        UserMember = 1
        ContactMember = 2
        GroupMember = 3
    End Enum

    ''' <summary>
    ''' Carries the search input for FindObjectsInDomain: the name prefix to match and which kind of
    ''' object to look for.
    ''' </summary>
    Public Structure FindMemberArgs
        Private _Name As String
        Private _Type As MemberType

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Public Property Type() As MemberType
            Get
                Return _Type
            End Get
            Set(ByVal value As MemberType)
                _Type = value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Returns the cn-based Name, so list controls bound to members show the common name rather
    ''' than the display name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Orders by Name through culture-sensitive String.Compare, which is what List.Sort uses to
    ''' show members alphabetically; other must not be Nothing, since other.Name is read directly.
    ''' </summary>
    Public Function CompareTo(ByVal other As ManagedGroupMember) As Integer Implements IComparable(Of ManagedGroupMember).CompareTo
        Return String.Compare(Name, other.Name)
    End Function

    ''' <summary>
    ''' Returns an empty list when nothing matches, and throws ApplicationException when Args.Type
    ''' is not one of the three MemberType values.
    ''' </summary>
    Public Shared Function FindObjectsInDomain(ByVal Args As FindMemberArgs) As List(Of ManagedGroupMember)
        Log.WriteDebugEntry("Searching domain for " & Args.Type.ToString & " with name " & Args.Name)

        'Create the list to hold the search results
        Dim searchResultList As New List(Of ManagedGroupMember)

        'Get an LDAP safe version of the name
        Dim SearchstringSafe As String = ActiveDirectoryHelper.ReplaceLdapQuerySpecialChars(Args.Name)
        ' The name is escaped before it goes into the filter, so characters such as * or
        ' parentheses in the user's text are matched literally instead of changing the query.
        Log.WriteDebugEntry("LDAP filter safe version of name = " & SearchstringSafe)

        'Do the search
        Using rootDSE As New DirectoryEntry
            ' A parameterless DirectoryEntry binds to the default naming context of the current
            ' domain, so the search covers the whole domain under the caller's credentials.
            Using adSearcher As New DirectorySearcher(rootDSE)
                ' Setting a page size turns on paged results, so matches beyond the server's
                ' per-query size limit are still returned.
                adSearcher.PageSize = 1000
                ' Only these attributes are fetched; every Properties lookup below must use one of
                ' these names or Contains will report it as absent.
                adSearcher.PropertiesToLoad.AddRange(New String() {"cn", "objectClass", "description", "distinguishedName", "userAccountControl", "primaryGroupID", "displayName"})

                'Create the query filter string
                Dim objectClassFilter As String = String.Empty
                ' Users are matched on sAMAccountType rather than objectClass, while contacts and
                ' groups are matched on objectClass.
                If Args.Type = MemberType.UserMember Then
                    objectClassFilter &= "(sAMAccountType=805306368)"
                ElseIf Args.Type = MemberType.ContactMember Then
                    objectClassFilter &= "(objectClass=contact)"
                ElseIf Args.Type = MemberType.GroupMember Then
                    objectClassFilter &= "(objectClass=group)"
                End If

                Dim globalFilter As String = String.Empty

                'Add the search string filters to the object class filter
                If Args.Type = MemberType.UserMember Then
                    ' Each kind is matched as a prefix on different attributes; for example Name
                    ' "Smi" with UserMember produces
                    ' (&(sAMAccountType=805306368)(|(givenName=Smi*)(sn=Smi*)(displayName=Smi*)(sAMAccountName=Smi*)))
                    ' once wrapped below.
                    objectClassFilter &= "(|(givenName=" & SearchstringSafe & "*)(sn=" & SearchstringSafe & "*)(displayName=" & SearchstringSafe & "*)(sAMAccountName=" & SearchstringSafe & "*))"
                ElseIf Args.Type = MemberType.ContactMember Then
                    objectClassFilter &= "(|(givenName=" & SearchstringSafe & "*)(sn=" & SearchstringSafe & "*)(displayName=" & SearchstringSafe & "*))"
                ElseIf Args.Type = MemberType.GroupMember Then
                    objectClassFilter &= "(cn=" & SearchstringSafe & "*)"
                End If
                ' objectClassFilter is empty only when Type matched none of the three branches
                ' above.
                If String.IsNullOrEmpty(objectClassFilter) Then
                    Throw New ApplicationException("At least one object type (Users, Contacts, or Groups) must be selected before attempting to add members to a group. Please correct these settings in the Tools -> Options window")
                End If

                ' globalFilter adds nothing here, so the final filter is the type clause and the
                ' name clause joined by AND.
                adSearcher.Filter = "(&" & globalFilter & objectClassFilter & ")"


                Log.WriteDebugEntry("Starting search with LDAP filter: " & adSearcher.Filter)
                Using searchResults As SearchResultCollection = adSearcher.FindAll()
                    Log.WriteDebugEntry("Search complete. " & searchResults.Count & " object(s) found")

                    ' Each result is handled inside its own Try, so a failed attribute read or
                    ' conversion logs and drops that object only, and the rest of the list is
                    ' still built.
                    For Each aResult As SearchResult In searchResults
                        Log.WriteDebugEntry("Gathering attributes from object " & aResult.Path)
                        Try
                            Dim newResultInstance As New ManagedGroupMember

                            'Get the name from the CN attribute
                            If aResult.Properties.Contains("cn") Then
                                ' Only the first value of each attribute is used; cn and
                                ' distinguishedName are required, and their absence skips the
                                ' object before it is added.
                                newResultInstance.Name = CStr(aResult.Properties("cn")(0))
                            Else
                                Log.WriteDebugEntry("Could not find a value for the cn attribute of object " & aResult.Path & ". This object will not be added to the results list")
                                Continue For
                            End If

                            'Get the distinguishedName from its attribute
                            If aResult.Properties.Contains("distinguishedName") Then
                                newResultInstance.DistinguishedName = CStr(aResult.Properties("distinguishedName")(0))
                            Else
                                Log.WriteDebugEntry("Could not find a value for the distinguishedName attribute of object " & aResult.Path & ". This object will not be added to the results list")
                                Continue For
                            End If

                            'Get the object class, enabled / disabled status, and primary group ID
                            If aResult.Properties.Contains("objectClass") Then
                                newResultInstance.Disabled = "N/A"
                                ' objectClass is multi-valued, so the checks test membership;
                                ' group is tested before contact, and any other class, including
                                ' users found by the sAMAccountType filter, is treated as a user.
                                If aResult.Properties("objectClass").Contains("group") Then
                                    newResultInstance.Type = ManagedGroupMember.MemberType.GroupMember
                                ElseIf aResult.Properties("objectClass").Contains("contact") Then
                                    newResultInstance.Type = ManagedGroupMember.MemberType.ContactMember
                                Else
                                    newResultInstance.Type = ManagedGroupMember.MemberType.UserMember
                                    newResultInstance.Disabled = "Unknown"


                                    'This code will be used for checking user disabled status if / when this is printed to a report
                                    If aResult.Properties.Contains("userAccountControl") Then
                                        'Get flags
                                        Dim MemberFlags As Integer = CInt(aResult.Properties("userAccountControl")(0))
                                        ' A flag value of 0 or less leaves Disabled at "Unknown"
                                        ' instead of reporting "No".
                                        If MemberFlags > 0 Then
                                            Const ADS_UF_ACCOUNTDISABLE As Integer = &H2
                                            ' Tests bit 0x2; for example a value of 514 (0x202)
                                            ' has it set and gives "Yes", while 512 (0x200) gives
                                            ' "No".
                                            If (MemberFlags And ADS_UF_ACCOUNTDISABLE) <> 0 Then
                                                'Account is disabled
                                                newResultInstance.Disabled = "Yes"
                                            Else
                                                newResultInstance.Disabled = "No"
                                            End If
                                        End If
                                    End If

                                    If aResult.Properties.Contains("primaryGroupID") Then
                                        ' Stored only for users; contacts and groups keep the
                                        ' default 0.
                                        newResultInstance.PrimaryGroupID = CInt(aResult.Properties("primaryGroupID")(0))
                                    End If
                                End If

                            Else
                                Log.WriteDebugEntry("Could not find a value for the objectClass attribute of object " & aResult.Path & ". This object will not be added to the results list")
                                Continue For
                            End If

                            'Get the description attribute
                            If aResult.Properties.Contains("description") Then
                                ' description and displayName are optional and stay empty strings
                                ' when missing; the object is still added.
                                newResultInstance.Description = CStr(aResult.Properties("description")(0))
                            End If

                            'Get the display name attribute
                            If aResult.Properties.Contains("displayName") Then
                                newResultInstance.DisplayName = CStr(aResult.Properties("displayName")(0))
                            End If

                            'Add the Name to the list
                            searchResultList.Add(newResultInstance)
                        Catch ex As Exception
                            'Could not get an attribute value
                            Log.WriteDebugEntry("Error getting attribute values from " & aResult.Path & " - " & ex.Message)
                        End Try


                    Next
                End Using
            End Using
        End Using

        ' Results are returned in the order the directory delivered them; callers sort with
        ' CompareTo if they need name order.
        Return searchResultList
    End Function

End Class
