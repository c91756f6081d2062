Imports System.DirectoryServices

''' <summary>
''' A user account and the groups it can manage, as built by GetManagedGroups.
''' </summary>
Friend Class Manager
    Private _Username As String = String.Empty
    Private _DisplayName As String = String.Empty
    ''' <summary>
    ''' Starts as an empty list, so groups can be added without assigning the property first.
    ''' </summary>
    Private _ManagedGroups As New List(Of ManagedGroup)

    Public Property Username() As String
        Get
            Return _Username
        End Get
        Set(ByVal value As String)
            _Username = value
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

    Public Property ManagedGroups() As List(Of ManagedGroup)
        Get
            Return _ManagedGroups
        End Get
        Set(ByVal value As List(Of ManagedGroup))
            _ManagedGroups = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function


    ''' <summary>
    ''' Builds a Manager for ManagerUsername. It finds the account, then every group whose managedBy
    ''' is that account or, unless Core.DenyManagerViaGroup is set, one of the groups in
    ''' Core.GroupMembershipList. The membership list comes from GetFullGroupMembership, which takes
    ''' no username, so it is not derived from ManagerUsername.
    ''' </summary>
    Public Shared Function GetManagedGroups( _
        ByVal ManagerUsername As String) As Manager

        Try
            Log.WriteDebugEntry("Getting current domain...")
            ' Domain.GetCurrentDomain resolves the domain of the current user context, so both
            ' searches below run against that domain only.
            Using currentDomain As System.DirectoryServices.ActiveDirectory.Domain = System.DirectoryServices.ActiveDirectory.Domain.GetCurrentDomain, _
                domainDirectoryEntry As DirectoryEntry = currentDomain.GetDirectoryEntry

                Log.WriteDebugEntry("Configuring DirectorySearcher...")
                Using adSearcher As New DirectorySearcher(domainDirectoryEntry)
                    adSearcher.PageSize = 1000
                    ' The username is escaped before it goes into the filter. The sAMAccountType
                    ' value is the same one FindObjectsInDomain uses to select users.
                    adSearcher.Filter = "(&(sAMAccountType=805306368)(sAMAccountName=" & ActiveDirectoryHelper.ReplaceLdapQuerySpecialChars(ManagerUsername) & "))"
                    'Set the DirectorySearcher object to only search for the full name of the specified user
                    adSearcher.PropertiesToLoad.AddRange(New String() {"cn", "distinguishedName"})
                    Log.WriteDebugEntry("Starting LDAP query to find user. Filter = " & adSearcher.Filter)

                    'Get the account cn value - we use a using statement as this will finish using the 
                    'DirectorySearcher
                    Using searchResults As SearchResultCollection = adSearcher.FindAll
                        Log.WriteDebugEntry("Search completed. Validating results...")

                        'Make sure that only 1 object is returned
                        If searchResults.Count > 1 Then
                            ' The username must match exactly one account. The filter has no
                            ' wildcard, so more than one hit or none stops the whole lookup.
                            Throw New ApplicationException("More than one object was returned by the LDAP search for username " & ManagerUsername)
                        ElseIf searchResults.Count = 0 Then
                            Throw New ApplicationException("No user with the username " & ManagerUsername & " could be found in the domain")
                        End If
                        Log.WriteDebugEntry("Found 1 result from LDAP query. Gathering values from cn attribute and distinguishedName attribute...")

                        'Get the user's name
                        Dim fullNameResult As SearchResult = searchResults(0)

                        'Initialize the return object
                        Dim managerMatch As New Manager With {.Username = ManagerUsername}

                        Dim adManagerDistinguishedName As String = String.Empty
                        'Get the user's distinguishedName
                        If fullNameResult.Properties.Contains("distinguishedName") Then
                            ' distinguishedName is required because it is the value matched
                            ' against managedBy below. cn is only for display and falls back to a
                            ' placeholder.
                            adManagerDistinguishedName = CStr(fullNameResult.Properties("distinguishedName")(0))

                        Else
                            Throw New ApplicationException("User found but distinguishedName attribute could not be found or has no value")

                        End If
                        'Get the user's full name (i.e. the cn attribute)
                        If fullNameResult.Properties.Contains("cn") Then
                            managerMatch.DisplayName = CStr(fullNameResult.Properties("cn")(0))
                        Else
                            managerMatch.DisplayName = "Full name could not be found"
                            Log.WriteDebugEntry("cn attribute could not be found")
                        End If

                        'Here, we need to do a second search. This is because we need to do both
                        'a search for groups that this user has explicit management permissions over (i.e. groups that explicitly
                        'list this user's DN in the managedBy attribute) as well as groups that this user can manage
                        'as a result of membership in a manager group.
                        Log.WriteDebugEntry("Finished gathering attribute values for user. Reconfiguring DirectorySearcher to search for groups...")

                        'Clear the properties to load
                        adSearcher.PropertiesToLoad.Clear()

                        'The properties to be loaded by the LDAP query are:
                        '#Date of creation
                        '#Date last changed
                        '#cn attribute (name)
                        '#Description
                        '#Distinguished name (to be passed to subsequent group membership searches)
                        '#objectSid (to be used to get the group's RID)
                        adSearcher.PropertiesToLoad.AddRange(New String() {"whenCreated", "whenChanged", "cn", "description", "distinguishedName", "objectSid"})

                        'Initialize the string that will contain the group membership filter
                        Dim managerGroupMembershipFilterString As String = String.Empty

                        'Check a policy setting to see whether the group membership list should
                        'be queried at all
                        If Core.DenyManagerViaGroup = False Then
                            ' Core.GroupMembershipList is kept between calls, and a count of 0 is
                            ' taken to mean "not yet fetched". A user who belongs to no groups
                            ' therefore triggers the full lookup on every call. Any failure here
                            ' is shown to the user but not rethrown. The search then goes on with
                            ' an empty membership filter and finds only groups that name the user
                            ' directly.
                            Try
                                'If the group membership list is 0 count, it hasn't been queried yet
                                If Core.GroupMembershipList.Count = 0 Then
                                    Log.WriteDebugEntry("Attempting to get full list of user group membership...")
                                    Core.MainFormInstance.UpdateManagerStatusLabel("Enumerating groups that user is a member of...")
                                    Core.GroupMembershipList = ActiveDirectoryHelper.GetFullGroupMembership()
                                    Log.WriteDebugEntry("Finished getting group membership - found that current user is a member of " & Core.GroupMembershipList.Count & " group(s) including direct, nested, and primary groups")
                                End If

                                Log.WriteDebugEntry("Attempting to build LDAP filter for ManagedBy attribute based on group membership")
                                managerGroupMembershipFilterString = GetLdapFilterForManagedViaGroupMembership()
                            Catch ex As Exception
                                    Log.WriteDebugEntry("Error encountered whilst getting group membership list: " & ex.Message)
                                    Core.MainFormInstance.ShowErrorMessage("The following error was encountered whilst attempting to retrieve the list of groups that this user is a member of: " & ex.Message & vbNewLine & vbNewLine & "This feature (finding groups managed by groups that you are a member of) can be disabled by your system administrator via Group Policy")
                            End Try

                        Else
                            Log.WriteDebugEntry("Not attempting to get user's group membership and find groups managed by these groups as a GPO has been configured to disable this feature")
                        End If

                        'Note that the group membership filter will be empty if the search can't be completed because the LDAP query couldn't be built because
                        'an exception was thrown whilst getting group membership or a policy has disabled group membership searches. In this case,
                        'only groups that the user has been given explicit management rights over via the managedBy attribute should appear

                        'Do the search
                        adSearcher.Filter = "(&(objectClass=group)(|" & managerGroupMembershipFilterString & "(managedBy=" & ActiveDirectoryHelper.ReplaceLdapQuerySpecialChars(adManagerDistinguishedName) & ")))"
                        ' With two membership DNs the filter reads
                        ' (&(objectClass=group)(|(managedBy=G1)(managedBy=G2)(managedBy=U))),
                        ' where U is the user's DN. With no membership terms the OR holds only the
                        ' user's own term. Every DN is escaped, since a DN can contain characters
                        ' that are special in LDAP filters.
                        Log.WriteDebugEntry("Starting LDAP query to find managed groups. Filter = " & adSearcher.Filter)

                        'Do the search
                        Using groupResults As SearchResultCollection = adSearcher.FindAll
                            Log.WriteDebugEntry("LDAP query complete. " & groupResults.Count & " group(s) found")

                            'Construct the ManagedGroup objects that will be stored with the Manager
                            For Each groupResult As SearchResult In groupResults
                                ' A group is skipped, with a message box for each one, when it has
                                ' no distinguishedName or objectSid or its RID cannot be worked
                                ' out. A missing cn, description or date only leaves a default or
                                ' placeholder.
                                Dim resultInstance As New ManagedGroup

                                'Get the group's distinguishedname
                                If groupResult.Properties.Contains("distinguishedName") Then
                                    resultInstance.DistinguishedName = CStr(groupResult.Properties("distinguishedName")(0))
                                Else
                                    Core.MainFormInstance.ShowErrorMessage("distinguishedName attribute could not be found for group " & groupResult.Path & vbNewLine & "This group will not appear in the list of managed groups")
                                    Continue For
                                End If

                                'Get the group's RID
                                Try
                                    If groupResult.Properties.Contains("objectSid") Then
                                        Log.WriteDebugEntry("Getting RID for group " & groupResult.Path)
                                        ' An exception from GetGroupRID drops only this group; the
                                        ' remaining groups are still listed.
                                        resultInstance.GroupID = ActiveDirectoryHelper.GetGroupRID(groupResult.Properties("objectSid")(0))
                                    Else
                                        Core.MainFormInstance.ShowErrorMessage("objectSid attribute could not be found for group " & groupResult.Path & vbNewLine & "This group will not appear in the list of managed groups")
                                        Continue For
                                    End If

                                Catch ex As Exception
                                    Core.MainFormInstance.ShowErrorMessage("Error getting RID for group " & groupResult.Path & " : " & ex.Message & vbNewLine & "This group will not appear in the list of managed groups")
                                    Continue For
                                End Try

                                'Get the group's name; if available from the cn attribute
                                If groupResult.Properties.Contains("cn") Then
                                    resultInstance.Name = CStr(groupResult.Properties("cn")(0))
                                Else
                                    ' A placeholder keeps a group without cn in the list instead
                                    ' of dropping it.
                                    resultInstance.Name = "[Unable To Get Name]"
                                    Log.WriteDebugEntry("No cn attribute found for object " & groupResult.Path)
                                End If

                                'Get the group's description; if available from the description attribute
                                If groupResult.Properties.Contains("description") Then
                                    resultInstance.Description = CStr(groupResult.Properties("description")(0))
                                Else
                                    Log.WriteDebugEntry("No description attribute found for object " & groupResult.Path)
                                End If

                                'Get the date of creation, if available from the whenCreated attribute
                                If groupResult.Properties.Contains("whenCreated") Then
                                    ' DateTime.Parse gives a value of Kind Unspecified here, which
                                    ' ToLocalTime treats as UTC and shifts to local time. The
                                    ' result is stored as text in the current culture's format. A
                                    ' value that will not parse is not caught inside this loop: it
                                    ' reaches the outer Catch and fails the whole search.
                                    resultInstance.CreationDate = _
                                        DateTime.Parse(CStr(groupResult.Properties("whenCreated")(0)).Replace(".0Z", String.Empty)).ToLocalTime.ToString
                                Else
                                    Log.WriteDebugEntry("No whenCreated attribute found for object " & groupResult.Path)
                                End If

                                'Get the date of last modification, if available from the whenChanged attribute
                                If groupResult.Properties.Contains("whenChanged") Then
                                    resultInstance.ModificationDate = _
                                        DateTime.Parse(CStr(groupResult.Properties("whenChanged")(0)).Replace(".0Z", String.Empty)).ToLocalTime.ToString
                                Else
                                    Log.WriteDebugEntry("No whenChanged attribute found for object " & groupResult.Path)
                                End If

                                'Add the result instance to the Manager's ManagedGroups property
                                managerMatch.ManagedGroups.Add(resultInstance)

                            Next

                            'Sort the result list
                            managerMatch.ManagedGroups.Sort()

                            'Return the result list
                            Return managerMatch
                        End Using
                    End Using

                End Using
            End Using


        Catch ex As Exception
            ' Every failure, including the ApplicationExceptions thrown above, is rewrapped as a
            ' new ApplicationException carrying only the message text. The original exception type
            ' and stack trace are not kept.
            Log.WriteDebugEntry("Error encountered in GetManagedGroups method: " & ex.Message)
            Throw New ApplicationException("Error encountered during domain search: " & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Returns one (managedBy=DN) term per entry in Core.GroupMembershipList, with no enclosing
    ''' operator, because the caller places them inside its OR. Two groups give
    ''' "(managedBy=A)(managedBy=B)"; an empty list gives an empty string.
    ''' </summary>
    Private Shared Function GetLdapFilterForManagedViaGroupMembership() As String
        Dim sbFilter As New System.Text.StringBuilder
        For Each aGroup As String In Core.GroupMembershipList
            sbFilter.Append("(managedBy=" & ActiveDirectoryHelper.ReplaceLdapQuerySpecialChars(aGroup) & ")")
        Next

        Return sbFilter.ToString


    End Function

End Class
