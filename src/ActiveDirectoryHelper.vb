Imports System.DirectoryServices

Class ActiveDirectoryHelper

    ''' <summary>
    ''' Removes a DN, DC or Common Name's escape characters so delimiters (eg. comma, backslash) are interpreted as part of the RDN/name itself.
    ''' Holds true for use in LDAP query filter values but not in actual Filter itself.
    ''' </summary>
    Public Shared Function RemoveDnSpecialChars(OriginalString As String) As String

        ' Only backslash-plus-character escapes are undone; hex escapes such as \2C pass through
        ' unchanged.
        Return OriginalString.Replace("\\", "\") _
                            .Replace("\,", ",") _
                            .Replace("\+", "+") _
                            .Replace("\""", """") _
                            .Replace("\<", "<") _
                            .Replace("\>", ">") _
                            .Replace("\;", ";") _
                            .Replace("\=", "=") _
                            .Replace("\#", "#")

    End Function

    ''' <summary>
    ''' Escapes all special characters in a string for inclusion in an LDAP filter
    ''' </summary>
    Public Shared Function ReplaceLdapQuerySpecialChars(OriginalString As String) As String

        ' Backslash must be replaced first: if it ran last, the "\28" produced for "(" would
        ' become "\5C28".
        Return OriginalString.Replace("\", "\5C") _
                            .Replace(",", "\2C") _
                            .Replace("+", "\2B") _
                            .Replace("""", "\22") _
                            .Replace("<", "\3C") _
                            .Replace(">", "\3E") _
                            .Replace(";", "\3B") _
                            .Replace("=", "\3D") _
                            .Replace("/", "\2F") _
                            .Replace("*", "\2A") _
                            .Replace("(", "\28") _
                            .Replace(")", "\29")

    End Function


    ''' <summary>
    ''' Returns the Group DE's group RID.  Expects an object containing the byte array of the group's SID.
    ''' </summary>
    Public Shared Function GetGroupRID(GroupSidBytes As Object) As Integer

        Try

            ' The string form is "S-1-5-21-...-RID", so the RID is the last dash-separated part.
            Dim GroupSid As String = (New System.Security.Principal.SecurityIdentifier(CType(GroupSidBytes, Byte()), 0)).ToString()

            Log.WriteDebugEntry("Group SID = " + GroupSid)

            Dim GroupSidSplit() As String = GroupSid.Split(New Char() {"-"c})

            ' With fewer than two parts there is no separate RID part to read.
            If GroupSidSplit.Length() < 2 Then Throw New ApplicationException("Group SID was not in expected format")

            ' CInt throws OverflowException for a value above Int32.MaxValue; the Catch below logs
            ' and rethrows it.
            Dim GroupRID As Integer = CInt(GroupSidSplit(GroupSidSplit.Length() - 1))

            Log.WriteDebugEntry("Group RID = " + CStr(GroupRID))

            Return GroupRID

        Catch ex As Exception

            Log.WriteDebugEntry("Error getting group RID: " + ex.Message)
            ' Throw without an argument keeps the original stack trace.
            Throw

        End Try


    End Function

    ''' <summary>
    ''' Returns True if AccountSid is a member of the specified group DE
    ''' </summary>
    Public Shared Function IsGroupMember(ByVal GroupDE As DirectoryEntry, ByVal AccountPath As String) As Boolean

        Try

            Log.WriteDebugEntry("Invoking IsMember function on native group object, passing in LDAP://" + AccountPath)

            Return CBool(GroupDE.Invoke("IsMember", New Object() {"LDAP://" + AccountPath}))

        Catch ex As Exception

            ' Any failure, including a failed bind, surfaces as ApplicationException, and the
            ' original exception type is lost.
            Throw New ApplicationException("Error determining if account is already a member of specified group: " + ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Returns a list containing all the groups that the current user is a member of (including indirect, deep membership)
    ''' </summary>
    Public Shared Function GetFullGroupMembership() As List(Of String)

        Dim GroupMemberOfList As List(Of String) = New List(Of String)

        ' With no path, the entry binds to the current domain using the signed-in user's
        ' credentials.
        Using ADE As DirectoryEntry = New DirectoryEntry()

            ADE.AuthenticationType = AuthenticationTypes.Secure

            Using adSearcher As DirectorySearcher = New DirectorySearcher(ADE)

                ' Escaping keeps characters such as * or ( in the user name from changing the
                ' filter.
                adSearcher.Filter = "(sAMAccountName=" + ReplaceLdapQuerySpecialChars(Environment.UserName) + ")"

                Dim Result As SearchResult = adSearcher.FindOne()

                If Result Is Nothing Then Throw New ApplicationException("Could not find user " + Environment.UserName + " in domain")

                ' Current user's direct group membership
                GroupMemberOfList.AddRange(GetDirectGroupMembershipAndPrimaryGroup(Result))

                ' Indirect membership of current user (i.e. membership of the groups that the user is a member of)
                GroupMemberOfList.AddRange(GetIndirectGroupMembership(Result, GroupMemberOfList))

                ' Strip out any duplicates
                Dim DesiredList As List(Of String) = New List(Of String)

                ' Needed because the indirect list is only checked against itself, so a group
                ' joined directly and also through nesting appears twice. First occurrence order
                ' is kept.
                For Each GroupPath As String In GroupMemberOfList
                    If Not DesiredList.Contains(GroupPath) Then DesiredList.Add(GroupPath)
                Next

                Return DesiredList

            End Using

        End Using

    End Function

    Private Shared Function GetIndirectGroupMembership(ByVal AdObject As SearchResult, ByVal DirectGroups As List(Of String)) As List(Of String)

        ' Returns just the indirect group membership of an object in AD

        Dim IndirectMemberOfList As List(Of String) = New List(Of String)
        Dim DirectGroupsList As List(Of String)

        If DirectGroups IsNot Nothing Then
            ' Use the direct group list passed in by the routine
            DirectGroupsList = DirectGroups
        Else
            ' Call the routine to get the direct groups for this object again
            DirectGroupsList = GetDirectGroupMembershipAndPrimaryGroup(AdObject)
        End If

        ' Now we have a list of the objects direct group memberships, iterate through the list, examining the group's 'memberOf' attribute for 
        ' indirect, 'deep' group memberships.  Ignore the first group (as it is a direct membership for the object we are examining)

        For Each Group As String In DirectGroupsList
            ' Ignore=True keeps the direct group itself out of the indirect list; only the groups
            ' above it are added.
            RecursiveGetGroupMembership(True, IndirectMemberOfList, Group)
        Next

        Return IndirectMemberOfList

    End Function

    ''' <summary>
    ''' memberOf does not include the primary group, so it is looked up separately from
    ''' primaryGroupID.
    ''' </summary>
    Private Shared Function GetDirectGroupMembershipAndPrimaryGroup(ByVal AdObject As SearchResult) As List(Of String)

        Dim GroupMemberOfList As List(Of String) = New List(Of String)

        ' Get direct group memberships
        GroupMemberOfList.AddRange(GetDirectGroupMembership(AdObject))

        ' Now try to get user's primary group
        Dim PrimaryGroup As String = Nothing

        PrimaryGroup = GetPrimaryGroup(AdObject)

        If Not String.IsNullOrEmpty(PrimaryGroup) Then GroupMemberOfList.Add(PrimaryGroup)

        Return GroupMemberOfList

    End Function

    
    Private Shared Function GetPrimaryGroup(Account As SearchResult) As String

        ' User's primary group is defined by a RID within the account, we then need to scan the name of that group by provisioning Sid using the domain SID 

        Try

            ' The account may have no primaryGroupID; an empty result is skipped by the caller.
            If (Not Account.Properties.Contains("primaryGroupID")) Then Return String.Empty

            Dim PrimaryGroupId As Integer = CInt(Account.Properties("primaryGroupID")(0))

            ' Now get group for this id
            Using CurrentDomain As System.DirectoryServices.ActiveDirectory.Domain = System.DirectoryServices.ActiveDirectory.Domain.GetCurrentDomain(), _
                DomainDE As DirectoryEntry = CurrentDomain.GetDirectoryEntry()

                Using DirectorySearcher As DirectorySearcher = New DirectorySearcher(DomainDE)

                    ' The page size needs to be set so that objects beyond the server's default result limit are searched too
                    DirectorySearcher.PageSize = 1000
                    ' Only the DN is read from the result.
                    DirectorySearcher.PropertiesToLoad.Add("distinguishedName")

                    ' Get domain sid from its DE's binary "objectSid" property
                    Dim DomainSid As New System.Security.Principal.SecurityIdentifier(CType(DomainDE.Properties("objectSid").Value, Byte()), 0)

                    ' primaryGroupID holds just the RID; the group SID is the domain SID plus
                    ' "-RID".
                    Dim GroupSid As New System.Security.Principal.SecurityIdentifier(DomainSid.ToString() + "-" + PrimaryGroupId.ToString())

                    Dim sidBuilder As New System.Text.StringBuilder()

                    Dim SidBytes(GroupSid.BinaryLength - 1) As Byte
                    GroupSid.GetBinaryForm(SidBytes, 0)

                    ' Binary objectSid filters need every byte as \XX. Hex gives no leading zero,
                    ' so byte 5 becomes "5", padded to "\05".
                    For i As Integer = 0 To SidBytes.Length - 1
                        sidBuilder.Append("\" + Hex(SidBytes(i)).PadLeft(2, "0"c))
                    Next

                    DirectorySearcher.Filter = "(objectSid=" + sidBuilder.ToString() + ")"

                    ' Perform the LDAP query - should only ever return one result, even if by some outside chance there is more than one object returned, take the first one.
                    Dim Result As SearchResult = DirectorySearcher.FindOne()

                    If (Result IsNot Nothing) Then
                        If (Result.Properties.Contains("distinguishedName")) Then Return CStr(Result.Properties("distinguishedName")(0))
                        Return String.Empty
                    Else
                        ' This exception is caught below and wrapped again, so the message reads
                        ' "Error getting primary group: Failed to locate...".
                        Throw New ApplicationException("Failed to locate primary group - no results returned for the LDAP query " + DirectorySearcher.Filter)
                    End If

                End Using

            End Using

        Catch ex As Exception

            Throw New ApplicationException("Error getting primary group: " + ex.Message.Trim())

        End Try

    End Function

    Private Shared Function GetDirectGroupMembership(ByVal Account As SearchResult) As List(Of String)

        Try

            Dim ResultList As List(Of String) = New List(Of String)

            For Each Path As Object In Account.Properties("memberOf")

                Dim GroupPath As String = CStr(Path)

                ResultList.Add(GroupPath)

            Next

            Return ResultList

        Catch ex As Exception

            Throw New ApplicationException("Error getting direct group membership: " + ex.Message)

        End Try

    End Function

    Private Shared Sub RecursiveGetGroupMembership(ByVal Ignore As Boolean, ByVal CurrentList As List(Of String), ByVal GroupPath As String)

        ' Stops repeat visits and ends recursion on circular nesting, because each group is added
        ' before its parents are read.
        If CurrentList.Contains(GroupPath) Then Return

        If Not Ignore Then CurrentList.Add(GroupPath)

        Try

            ' In an ADsPath a "/" separates server from DN, so a "/" inside the DN must be
            ' escaped.
            Using GroupDE As DirectoryEntry = New DirectoryEntry("LDAP://" & GroupPath.Replace("/", "\/"))

                GroupDE.AuthenticationType = AuthenticationTypes.Secure

                If GroupDE.Properties.Contains("memberOf") Then
                    For Each Path As Object In GroupDE.Properties("memberOf")
                        RecursiveGetGroupMembership(False, CurrentList, CStr(Path))
                    Next
                End If

            End Using

        Catch ex As Exception

            ' Errors are logged and not rethrown, so the remaining groups are still walked and the
            ' result may be partial.
            Log.WriteDebugEntry("Error getting membership of group " + GroupPath + " : " + ex.Message)

        End Try

    End Sub

End Class
