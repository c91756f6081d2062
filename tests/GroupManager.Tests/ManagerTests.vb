Public Class ManagerTests
    Inherits DirectoryTest

    <Fact>
    Public Sub GetManagedGroups_FindsGroupsManagedDirectlyAndThroughNestedGroups()
        Dim Result As Manager = Manager.GetManagedGroups("test.manager")

        Assert.Equal("Terry Manager", Result.DisplayName)
        Assert.Equal({"Alpha Group", "Beta Group"}, Result.ManagedGroups.Select(Function(g) g.Name))
        Assert.Equal({2001, 2002}, Result.ManagedGroups.Select(Function(g) g.GroupID))
        ' Beta Group is managed by Managers, which holds Leads, which holds the user.
        Assert.Contains("CN=Managers,DC=test,DC=example", Core.GroupMembershipList)
        Assert.Contains("CN=Domain Users,DC=test,DC=example", Core.GroupMembershipList)
    End Sub

    <Fact>
    Public Sub MainForm_ListsManagedGroupsAndSortsByTheClickedColumn()
        Dim Form As MainForm = Core.MainFormInstance
        Dim Names As Func(Of IEnumerable(Of String)) = Function() Form.GroupsListView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()

        ' A list that has no window yet is not sorted by Mono, so it gets one, as a shown list has.
        Assert.NotEqual(IntPtr.Zero, Form.GroupsListView.Handle)
        Form.GetManagedGroupsFinished(Manager.GetManagedGroups("test.manager"))
        Assert.Equal({"Alpha Group", "Beta Group"}, Names())
        Assert.Equal("Alpha Group", DirectCast(Form.GroupsListView.Items(0).Tag, ManagedGroup).Name)

        ' Created: Beta Group (2011) comes before Alpha Group (2012) by date.
        Form.SortGroupList(2)
        Assert.Equal({"Beta Group", "Alpha Group"}, Names())
        Form.SortGroupList(2)
        Assert.Equal({"Alpha Group", "Beta Group"}, Names())
        Form.SortGroupList(0)
        Assert.Equal({"Alpha Group", "Beta Group"}, Names())
        Form.SortGroupList(0)
        Assert.Equal({"Beta Group", "Alpha Group"}, Names())
    End Sub

End Class
