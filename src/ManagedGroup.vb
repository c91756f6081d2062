' Represents one Active Directory group, identified by its distinguished name, and reads or
' changes its membership through LDAP bindings made with DirectoryEntry. AddMembers and
' RemoveMembers call the group's native Add and Remove methods once per member and return how many
' calls succeeded. GetMembers first walks the native Members enumeration, then runs a domain
' search for users whose primaryGroupID equals GroupID. Both listing paths build member objects
' through GetMemberAttributes, and progress and per-member errors go out through the two events
' rather than being thrown. Every operation clears the shared cancellation flag at its start, but
' only RemoveMembers checks it.
Imports System.Collections.Generic
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Reflection
Imports System.ComponentModel

Class ManagedGroup
    Implements IComparable(Of ManagedGroup)

    ''' <summary>
    ''' Severity attached to RemoveMembersProgressUpdated; within this class only Informational and
    ''' Warning are raised.
    ''' </summary>
    Enum ProgressMessageSeverity
        Informational = 0
        Warning = 1
        Fatal = 2
    End Enum

    Public Event ProgressUpdated(ByVal Message As String, ByVal IsError As Boolean)
    Public Event RemoveMembersProgressUpdated(ByVal Message As String, ByVal Severity As ProgressMessageSeverity)
    ''' <summary>
    ''' Each public operation resets this to False at its start, so a cancel requested before an
    ''' operation begins has no effect.
    ''' </summary>
    Private _Cancelled As Boolean = False

    Public Sub CancelCurrentOperation()
        _Cancelled = True
    End Sub
    Public Property Name As String = String.Empty
    Public Property CreationDate As String = String.Empty
    Public Property ModificationDate As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property DistinguishedName As String = String.Empty
    ''' <summary>
    ''' Relative ID compared against members' primaryGroupID. A value of zero skips the
    ''' primary-group test in AddMembers and makes GetMembers report an error instead of searching.
    ''' </summary>
    Public Property GroupID As Integer

    ''' <summary>
    ''' Orders groups by Name using String.Compare's default culture-sensitive comparison.
    ''' </summary>
    Public Function CompareTo(other As ManagedGroup) As Integer Implements System.IComparable(Of ManagedGroup).CompareTo
        Return String.Compare(Name, other.Name)
    End Function
    Public Function RemoveMembers(ByVal MembersToRemove As List(Of ManagedGroupMember)) As Integer
        _Cancelled = False
        Dim TotalMembersRemoved As Integer = 0
        ' Forward slashes are escaped because an LDAP ADsPath uses "/" as a separator, so an
        ' unescaped one inside the DN would split the path.
        Log.WriteDebugEntry("Binding to group " & DistinguishedName.Replace("/", "\/"))
        Using GroupDE As New DirectoryEntry("LDAP://" & DistinguishedName.Replace("/", "\/"))
            For Each CurrentMember As ManagedGroupMember In MembersToRemove
                ' The flag is checked before each member, so a cancel takes effect after the
                ' member in progress. Members already removed stay removed and are counted.
                If _Cancelled Then
                    Log.WriteDebugEntry("User cancelled operation")
                    Exit For
                End If
                Dim currentMemberPath As String = "LDAP://" & CurrentMember.DistinguishedName.Replace("/", "\/")
                RaiseEvent RemoveMembersProgressUpdated("Removing " & CurrentMember.Name & "...", ProgressMessageSeverity.Informational)
                Log.WriteDebugEntry("Invoking Remove function on native group object, passing in " & currentMemberPath)
                Try
                    ' Invoke forwards the call to the underlying ADSI group object, and a failure
                    ' arrives wrapped. The inner exception carries the directory's own message,
                    ' which is why it is preferred below.
                    GroupDE.Invoke("Remove", currentMemberPath)
                    TotalMembersRemoved += 1
                    RaiseEvent RemoveMembersProgressUpdated("Successfully removed " & CurrentMember.Name, ProgressMessageSeverity.Informational)
                Catch ex As Exception
                    If ex.InnerException IsNot Nothing Then
                        Log.WriteDebugEntry("Failed to remove " & currentMemberPath & " due to the following error: " & ex.Message & " - " & ex.InnerException.Message)
                        RaiseEvent RemoveMembersProgressUpdated("Error trying to remove " & CurrentMember.Name & " : " & ex.InnerException.Message, ProgressMessageSeverity.Warning)
                    Else
                        Log.WriteDebugEntry("Failed to remove " & currentMemberPath & " due to the following error: " & ex.Message)
                        RaiseEvent RemoveMembersProgressUpdated("Error trying to remove " & CurrentMember.Name & " : " & ex.Message, ProgressMessageSeverity.Warning)
                    End If
                End Try
            Next
        End Using
        ' The result counts only successful Remove calls, so it can be lower than the list length
        ' after failures or a cancel.
        Return TotalMembersRemoved
    End Function
    Public Function AddMembers(ByVal NewMembers As List(Of ManagedGroupMember)) As Integer
        _Cancelled = False
        Dim MemberCount As Integer = 0
        Log.WriteDebugEntry("Binding to group " & DistinguishedName.Replace("/", "\/"))
        Using groupDE As New DirectoryEntry("LDAP://" & DistinguishedName.Replace("/", "\/"))
            For Each currentMember As ManagedGroupMember In NewMembers
                Try
                    Dim MemberDistinguishedName As String = currentMember.DistinguishedName.Replace("/", "\/")
                    Log.WriteDebugEntry("Checking to see if " & currentMember.Name & " is already a member of group " & Name)
                    ' Membership through the primary group is tested separately from direct
                    ' membership. For example, GroupID 1105 with PrimaryGroupID 1105 is rejected
                    ' here. A PrimaryGroupID of 0 is treated as not read and skips this test.
                    If currentMember.PrimaryGroupID <> 0 AndAlso GroupID = currentMember.PrimaryGroupID Then
                        Log.WriteDebugEntry("Object is already a member of group (using group as primary group)")
                        RaiseEvent ProgressUpdated("Could not add " & currentMember.Name & " to group " & Name & " as the user is already using this group as their primary group", True)
                    ElseIf ActiveDirectoryHelper.IsGroupMember(groupDE, MemberDistinguishedName) Then
                        Log.WriteDebugEntry("Object is already a member of group")
                        RaiseEvent ProgressUpdated("Could not add " & currentMember.Name & " to group " & Name & " as the object is already a direct member of this group", True)
                    Else
                        Log.WriteDebugEntry("Invoking Add function on native group object, passing in LDAP://" & MemberDistinguishedName)
                        ' A successful add raises no event and is only logged and counted. Every
                        ' skip or failure raises ProgressUpdated with IsError True.
                        groupDE.Invoke("Add", "LDAP://" & MemberDistinguishedName)
                        Log.WriteDebugEntry("Successfully added " & currentMember.Name & " to group " & Name)
                        MemberCount += 1
                    End If
                Catch ex As TargetInvocationException
                    If ex.InnerException IsNot Nothing Then
                        RaiseEvent ProgressUpdated("Error adding " & currentMember.Name & " to group " & Name & " : " & ex.InnerException.Message, True)
                    Else
                        RaiseEvent ProgressUpdated("Error adding " & currentMember.Name & " to group " & Name & " : " & ex.Message, True)
                    End If
                Catch ex As Exception
                    RaiseEvent ProgressUpdated("Error adding " & currentMember.Name & " to group " & Name & " : " & ex.Message, True)
                End Try
            Next
        End Using
        Return MemberCount
    End Function
    ''' <summary>
    ''' Returns the members allowed by the Core view settings, or Nothing after a fatal error such
    ''' as a failed bind, so callers must tell an empty list apart from Nothing.
    ''' </summary>
    Public Function GetMembers() As List(Of ManagedGroupMember)
        _Cancelled = False
        Try
            Log.WriteDebugEntry("Enumerating members of group " & Name & ". Binding to LDAP://" & DistinguishedName)
            Dim newGroupMembers As New List(Of ManagedGroupMember)
            Using groupDE As New DirectoryEntry("LDAP://" & DistinguishedName.Replace("/", "\/"))
                Log.WriteDebugEntry("Getting direct members (non primary group) ...")
                RaiseEvent ProgressUpdated("Querying direct group membership...", False)
                ' Members returns an enumerable of native member objects. Each one is wrapped in
                ' its own DirectoryEntry so its class and attributes can be read, and it is
                ' disposed after use.
                Dim members As Object = groupDE.Invoke("Members")
                For Each member In CType(members, IEnumerable)
                    Try
                        Using CurrentMember As New DirectoryEntry(member)
                            Log.WriteDebugEntry("Determining type of object for object " & CurrentMember.Path)
                            Dim isRecognizedMemberType As Boolean = False
                            Dim isShowableGroupMember As Boolean = False
                            ' SchemaClassName sets the type. A recognised member hidden by the
                            ' view settings is dropped with only a log entry, while an
                            ' unrecognised class is logged and skipped.
                            If CurrentMember.SchemaClassName = "user" Then
                                isRecognizedMemberType = True
                                If Core.ViewUsers Then
                                    isShowableGroupMember = True
                                Else
                                    Log.WriteDebugEntry("Ignoring group member as this member is a user account and current settings specify not to show user accounts in group membership list")
                                End If
                            End If
                            If CurrentMember.SchemaClassName = "contact" Then
                                isRecognizedMemberType = True
                                If Core.ViewContacts Then
                                    isShowableGroupMember = True
                                Else
                                    Log.WriteDebugEntry("Ignoring group member as this member is a contact and current settings specify not to show contacts in group membership list")
                                End If
                            End If
                            If CurrentMember.SchemaClassName = "group" Then
                                isRecognizedMemberType = True
                                If Core.ViewGroups Then
                                    isShowableGroupMember = True
                                Else
                                    Log.WriteDebugEntry("Ignoring group member as this member is a group and current settings specify not to show groups in group membership list")
                                End If
                            End If
                            If isRecognizedMemberType = False Then
                                Log.WriteDebugEntry("Ignoring group member as the member is not a user, contact or group: " & CurrentMember.Path)
                                ' Continue For leaves the Using block, so the entry is still
                                ' disposed.
                                Continue For
                            End If
                            If isShowableGroupMember Then
                                newGroupMembers.Add(GetMemberAttributes(CurrentMember, False))
                            End If
                        End Using
                    Catch ex As Exception
                        Log.WriteDebugEntry("Error encountered whilst gathering attributes from group member: " & ex.Message)
                        RaiseEvent ProgressUpdated("Error encountered whilst gathering attributes from a group member: " & ex.Message, True)
                    End Try
                Next
                ' Now need to get users that use the group as a primary group
                Try
                    If Not Core.ViewUsers Then
                        Log.WriteDebugEntry("Not attempting to get users that are using this group as their primary group as current settings specify that user accounts should not be shown in group membership list")
                    Else
                        Log.WriteDebugEntry("Getting primary group members...")
                        ' GroupID is an Integer, so comparing it with Nothing tests for 0. A zero
                        ' RID throws into the catch below, which warns that members may be missing
                        ' but still lets the direct members be returned.
                        If GroupID = Nothing Then
                            Throw New ApplicationException("Unable to find RID for group " & Name)
                        Else
                            Dim GroupPrimaryMembers As List(Of ManagedGroupMember) = Nothing
                            ' Primary-group users are gathered here through a search, since the
                            ' loop above only covered the objects returned by the native Members
                            ' call.
                            GroupPrimaryMembers = GetGroupPrimaryMembers(Me.GroupID)
                            If GroupPrimaryMembers IsNot Nothing Then
                                newGroupMembers.AddRange(GroupPrimaryMembers)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Log.WriteDebugEntry("Error getting members using this group as their primary group: " & ex.Message)
                    RaiseEvent ProgressUpdated("Error locating users that use this group as their primary group: " & ex.Message & ". As a result, some group members may be missing", True)
                End Try
            End Using
            Log.WriteDebugEntry("Finished getting group members. " & newGroupMembers.Count & " member(s) will be shown in membership list")
            Return newGroupMembers
        Catch ex As Exception
            Log.WriteDebugEntry("Error in GetMembers method: " & ex.Message)
            RaiseEvent ProgressUpdated("Fatal error encountered whilst trying to enumerate group members: " & ex.Message, True)
            Return Nothing
        End Try
    End Function
    Private Function GetGroupPrimaryMembers(ByVal GroupRID As Integer) As List(Of ManagedGroupMember)
        Dim newGroupMembers As New List(Of ManagedGroupMember)
        Log.WriteDebugEntry("Configuring DirectorySearcher to search for users using this group as primary group...")
        Using CurrentDomain As Domain = Domain.GetCurrentDomain, CurrentDomainRootDE As DirectoryEntry = CurrentDomain.GetDirectoryEntry
            Using ds As New DirectorySearcher(CurrentDomainRootDE)
                ' The filter joins a fixed sAMAccountType value with the group's RID; for example,
                ' RID 1105 produces primaryGroupID=1105.
                ds.Filter = "(&(sAMAccountType=805306368)(primaryGroupID=" & GroupRID & "))" 'Get user objects whose primary group is the current group
                ' A non-zero PageSize makes the searcher page through results, so all matches come
                ' back even when they exceed one server response.
                ds.PageSize = 1000
                ' The search loads only distinguishedName, but each hit is rebound with
                ' GetDirectoryEntry below so GetMemberAttributes can read the other attributes.
                ds.PropertiesToLoad.Add("distinguishedName")
                Log.WriteDebugEntry("DirectorySearcher configuration complete. Starting LDAP query with filter: " & ds.Filter)
                Using src As SearchResultCollection = ds.FindAll
                    Log.WriteDebugEntry("LDAP query complete. Found " & src.Count & " user(s)")
                    For Each sr As SearchResult In src
                        Try
                            Log.WriteDebugEntry("Gathering attribute values from " & sr.Path)
                            Using CurrentMember As DirectoryEntry = sr.GetDirectoryEntry
                                ' True flags the member as belonging through its primary group. A
                                ' failure here skips only that user.
                                newGroupMembers.Add(GetMemberAttributes(CurrentMember, True))
                            End Using
                        Catch ex As Exception
                            Log.WriteDebugEntry("Error getting attribute values from " & sr.Path & " - " & ex.Message)
                            RaiseEvent ProgressUpdated("Error gathering information from user " & sr.Path & " : " & vbCrLf & ex.Message & vbCrLf & "This user will not appear in the list of group members", True)
                        End Try
                    Next
                End Using
            End Using
        End Using
        Return newGroupMembers
    End Function
    ''' <summary>
    ''' Builds a member from a bound entry. A missing cn or distinguishedName throws so the caller
    ''' skips that member, while missing optional attributes are only logged and leave the fields at
    ''' their defaults.
    ''' </summary>
    Private Function GetMemberAttributes(ByVal CurrentMemberDE As DirectoryEntry, ByVal PrimaryGroup As Boolean) As ManagedGroupMember
        Dim newMember As New ManagedGroupMember
        If CurrentMemberDE.Properties.Contains("cn") Then    'Get display name
            newMember.Name = CurrentMemberDE.Properties("cn").Value
            RaiseEvent ProgressUpdated("Gathering information from member " & newMember.Name & "...", False)
        Else
            Log.WriteDebugEntry("Error: cn attribute not found for " & CurrentMemberDE.Path)
            Throw New ApplicationException("Unable to get display name for " & CurrentMemberDE.Path & vbCrLf & vbCrLf & "The 'cn' attribute on this object does not exist or has no value. This member will not be displayed in the list of group members")
        End If

        If CurrentMemberDE.Properties.Contains("distinguishedName") Then    'Get DistinguishedName
            newMember.DistinguishedName = CurrentMemberDE.Properties("distinguishedName").Value
        Else
            Log.WriteDebugEntry("Error: distinguishedName attribute not found for " & CurrentMemberDE.Path)
            Throw New ApplicationException("Unable to get unique path for " & CurrentMemberDE.Path & vbCrLf & vbCrLf & "The 'distinguishedName' attribute on this object does not exist or has no value. This member will not be displayed in the list of group members")
        End If

        newMember.IsPrimaryGroup = PrimaryGroup

        Try
            If CurrentMemberDE.Properties.Contains("description") Then    'Get Description
                newMember.Description = CurrentMemberDE.Properties("description").Value
            Else
                Log.WriteDebugEntry("description attribute not found for " & CurrentMemberDE.Path)
            End If
        Catch ex As Exception
            Log.WriteDebugEntry("Error getting description attribute from " & CurrentMemberDE.Path & " - " & ex.Message)
        End Try

        Try
            If CurrentMemberDE.Properties.Contains("displayName") Then    'Get displayName
                newMember.DisplayName = CurrentMemberDE.Properties("displayName").Value
            Else
                Log.WriteDebugEntry("displayName attribute not found for " & CurrentMemberDE.Path)
            End If
        Catch ex As Exception
            Log.WriteDebugEntry("Error getting displayName attribute from " & CurrentMemberDE.Path & " - " & ex.Message)
        End Try

        Try
            If CurrentMemberDE.SchemaClassName = "user" Then
                newMember.Type = ManagedGroupMember.MemberType.UserMember

                If CurrentMemberDE.Properties.Contains("userAccountControl") Then    'Get Disabled status (userAccountControl attribute)
                    ' The bit with value 2 in userAccountControl marks the account disabled. For
                    ' example, 514 has that bit set and gives "Yes", while 512 gives "No".
                    If (CInt(CurrentMemberDE.Properties("userAccountControl").Value) And 2) <> 0 Then      ' "Fun" with bitmasks here, see http://support.microsoft.com/kb/305144
                        newMember.Disabled = "Yes"
                    Else
                        newMember.Disabled = "No"
                    End If

                    Try
                        ' primaryGroupID is read only inside the userAccountControl branch. A user
                        ' whose userAccountControl cannot be read therefore keeps PrimaryGroupID
                        ' unset, and AddMembers then skips its primary-group test for that user.
                        If CurrentMemberDE.Properties.Contains("primaryGroupID") Then
                            newMember.PrimaryGroupID = CurrentMemberDE.Properties("primaryGroupID").Value
                        Else
                            Log.WriteDebugEntry("primaryGroupID attribute could not be read from user " & CurrentMemberDE.Path)
                        End If
                    Catch ex As Exception
                        Log.WriteDebugEntry("Error getting primaryGroupID attribute from user account " & CurrentMemberDE.Path & " : " & ex.Message)
                    End Try

                Else
                    newMember.Disabled = "Unknown"
                    Log.WriteDebugEntry("userAccountControl attribute could not be read for user " & CurrentMemberDE.Path & ". Either the attribute does not exist or the current user does not have permission to read the attribute")
                End If
            Else
                If CurrentMemberDE.SchemaClassName = "contact" Then
                    newMember.Type = ManagedGroupMember.MemberType.ContactMember
                Else
                    ' Any class other than user or contact is typed as a group. GetMembers passes
                    ' only users, contacts and groups here, and the primary-group search passes
                    ' only users.
                    newMember.Type = ManagedGroupMember.MemberType.GroupMember
                End If
                newMember.Disabled = "N/A" 'Only users have userAccountControl set. Groups and contacts cannot be disabled
            End If
        Catch ex As Exception
            Log.WriteDebugEntry("Error checking disabled attribute (userAccountControl) from " & CurrentMemberDE.Path & " - " & ex.Message)
            newMember.Disabled = "Unknown"
        End Try

        Return newMember
    End Function
End Class
