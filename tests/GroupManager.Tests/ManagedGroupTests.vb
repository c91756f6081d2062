''' <summary>
''' Exercises directory searches and group membership changes against the copied test directory,
''' calling ManagedGroupMember and ManagedGroup directly with no window. Searches are checked for
''' prefix matching per member type, for treating filter characters as plain text, and for failing
''' when no type is given. Adds and removals are checked by their returned counts, by the messages
''' their progress events raise, and by the group's members read afresh afterwards.
''' </summary>
Public Class ManagedGroupTests
    Inherits DirectoryTest

    <Fact>
    Public Sub FindObjectsInDomain_FindsEachTypeByNamePrefix()
        ' Prefixes match regardless of case, and the type limits the results, so "al" finds two
        ' users but no contact.
        Assert.Equal({"Alice Adams", "Alan Archer"}, Find("al", ManagedGroupMember.MemberType.UserMember).Select(Function(m) m.Name))
        Assert.Equal({"Carl Contact"}, Find("carl", ManagedGroupMember.MemberType.ContactMember).Select(Function(m) m.Name))
        Assert.Equal({"Nested Group"}, Find("nest", ManagedGroupMember.MemberType.GroupMember).Select(Function(m) m.Name))
        Assert.Empty(Find("al", ManagedGroupMember.MemberType.ContactMember))
        ' 2001 is Alpha Group's ID in this directory.
        Assert.Equal(2001, Find("pat", ManagedGroupMember.MemberType.UserMember).Single().PrimaryGroupID)
    End Sub

    <Fact>
    Public Sub FindObjectsInDomain_SearchesForFilterCharactersAsText()
        ' "*" and a fragment that would close and reopen a filter find nothing, so the name is
        ' searched as text.
        Assert.Empty(Find("*", ManagedGroupMember.MemberType.UserMember))
        Assert.Empty(Find("a)(cn=*", ManagedGroupMember.MemberType.GroupMember))
    End Sub

    <Fact>
    Public Sub FindObjectsInDomain_WithoutAType_Fails()
        Assert.Throws(Of ApplicationException)(Function() ManagedGroupMember.FindObjectsInDomain(New ManagedGroupMember.FindMemberArgs With {.Name = "al"}))
    End Sub

    <Fact>
    Public Sub AddMembers_AddsNewMembersAndRefusesCurrentAndPrimaryGroupMembers()
        Dim Group As ManagedGroup = GetManagedGroup("Alpha Group")
        Dim Errors As New List(Of String)
        AddHandler Group.ProgressUpdated, Sub(Message, IsError) If IsError Then Errors.Add(Message)
        Dim NewMembers As New List(Of ManagedGroupMember)
        For Each Name As String In {"zed", "alice", "pat"}
            NewMembers.AddRange(Find(Name, ManagedGroupMember.MemberType.UserMember))
        Next

        ' Of the three users only Zed Outsider is added. Alice Adams is already a direct member
        ' and Pat Primary has this as primary group, and each refusal comes through
        ' ProgressUpdated as an error.
        Assert.Equal(1, Group.AddMembers(NewMembers))
        Assert.Contains(Errors, Function(m) m.Contains("Alice Adams") AndAlso m.Contains("already a direct member"))
        Assert.Contains(Errors, Function(m) m.Contains("Pat Primary") AndAlso m.Contains("primary group"))
        Assert.Contains("Zed Outsider", GetManagedGroup("Alpha Group").GetMembers().Select(Function(m) m.Name))
    End Sub

    <Fact>
    Public Sub RemoveMembers_RemovesMembersAndWarnsForOthers()
        Dim Group As ManagedGroup = GetManagedGroup("Alpha Group")
        Dim Warnings As New List(Of String)
        AddHandler Group.RemoveMembersProgressUpdated, Sub(Message, Severity) If Severity = ManagedGroup.ProgressMessageSeverity.Warning Then Warnings.Add(Message)
        Dim ToRemove As List(Of ManagedGroupMember) = Group.GetMembers().Where(Function(m) m.Name = "Alice Adams" OrElse m.Name = "Carl Contact").ToList()
        ' Zed Outsider, who is not a member, sits between the two members, so removal must carry
        ' on past a failure.
        ToRemove.Insert(1, Find("zed", ManagedGroupMember.MemberType.UserMember).Single())

        ' The count covers only the members removed; the non-member raises a warning, not an
        ' exception.
        Assert.Equal(2, Group.RemoveMembers(ToRemove))
        Assert.StartsWith("Error trying to remove Zed Outsider : ", Warnings.Single())
        Assert.Equal({"Alan Archer", "Nested Group", "Pat Primary"}, GetManagedGroup("Alpha Group").GetMembers().Select(Function(m) m.Name).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub RemoveMembers_CancelStopsBeforeTheNextMember()
        Dim Group As ManagedGroup = GetManagedGroup("Alpha Group")
        ' Cancelling at the first progress message removes the first member only, so five members
        ' become four.
        AddHandler Group.RemoveMembersProgressUpdated, Sub(Message, Severity) Group.CancelCurrentOperation()
        Dim ToRemove As List(Of ManagedGroupMember) = Group.GetMembers().Where(Function(m) m.Name = "Alice Adams" OrElse m.Name = "Carl Contact").ToList()

        Assert.Equal(1, Group.RemoveMembers(ToRemove))
        Assert.Equal(4, GetManagedGroup("Alpha Group").GetMembers().Count)
    End Sub

End Class
