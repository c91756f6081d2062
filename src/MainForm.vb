''' <summary>
''' The main window: lists the groups that the current user manages and opens them for editing.
''' Manager reports its progress and errors here through Core.MainFormInstance.
''' </summary>
Public Class MainForm

    ''' <summary>The column the list is sorted by, -1 until a header is clicked.</summary>
    Private _SortColumn As Integer = -1
    ''' <summary>
    ''' With _SortColumn, this remembers the last sort so SortGroupList can tell a repeat click from
    ''' a click on a new column. It starts at None, so the first click on any column sorts
    ''' ascending.
    ''' </summary>
    Private _SortOrder As SortOrder = SortOrder.None

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is set before the first lookup starts, because the worker's Manager reaches this
        ' form through Core.MainFormInstance to report progress and errors.
        Core.MainFormInstance = Me
        ' It is kept in Core so the worker thread can read it at the lookup. It is also shown as
        ' the manager name when the lookup fails.
        Core.CurrentUsername = Environment.UserName

        StartGetManagedGroups()

        ' The update check runs on its own background thread so the form opens without waiting for
        ' it. IsBackground lets the process exit even if the check is still running.
        If Core.CheckForUpdates Then
            Dim UpdateThread As New Threading.Thread(AddressOf CheckForUpdatesSilently)
            UpdateThread.IsBackground = True
            UpdateThread.Name = "CHECK_FOR_UPDATES_THREAD"
            UpdateThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Refresh and Edit stay disabled until GetManagedGroupsFinished turns them back on, so these
    ''' buttons start only one lookup at a time. The list is cleared first, so a refresh replaces
    ''' the groups rather than appending to them.
    ''' </summary>
    Private Sub StartGetManagedGroups()
        RefreshBtn.Enabled = False
        EditBtn.Enabled = False
        ProgBar.Visible = True
        StatusLbl.Text = "Searching for managed groups..."
        GroupsListView.Items.Clear()

        Dim GetGroupsThread As New Threading.Thread(AddressOf GetManagedGroups)
        GetGroupsThread.IsBackground = True
        GetGroupsThread.Name = "GET_MANAGED_GROUPS_THREAD"
        GetGroupsThread.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The list is only touched through GetManagedGroupsFinished.
    ''' </summary>
    Private Sub GetManagedGroups()
        Dim Result As Manager = Nothing

        Try
            Result = Manager.GetManagedGroups(Core.CurrentUsername)
        Catch ex As Exception
            ' ShowErrorMessage blocks this thread until the message box is dismissed. So the
            ' Finally block, and with it hiding the progress bar, only runs after that.
            ShowErrorMessage(ex.Message)
        Finally
            ' Result stays Nothing when the lookup failed, and the status says so.
            GetManagedGroupsFinished(Result)
        End Try
    End Sub

    Friend Sub GetManagedGroupsFinished(ByVal Result As Manager)
        ' The method re-enters itself on the UI thread through Invoke, and the worker waits there
        ' until the list is filled. The IsDisposed check skips every update when the form was
        ' closed while the lookup ran.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Manager)(AddressOf GetManagedGroupsFinished), Result)
        Else
            If Me.IsDisposed = False Then
                RefreshBtn.Enabled = True
                EditBtn.Enabled = True
                ProgBar.Visible = False

                ' The buttons are already enabled again at this point, so after a failure the user
                ' can still press Refresh to retry.
                If Result Is Nothing Then
                    ManagerNameLbl.Text = Core.CurrentUsername
                    StatusLbl.Text = "Error encountered"
                    Exit Sub
                End If

                ManagerNameLbl.Text = Result.DisplayName
                For Each Group As ManagedGroup In Result.ManagedGroups
                    Dim Item As New ListViewItem(New String() {Group.Name, Group.Description, Group.CreationDate, Group.ModificationDate})
                    ' The item keeps its ManagedGroup in Tag, which EditSelectedGroup casts back,
                    ' so the group is never looked up by its displayed name.
                    Item.Tag = Group
                    GroupsListView.Items.Add(Item)
                Next
                StatusLbl.Text = Result.ManagedGroups.Count & " managed group(s) found"
            End If
        End If
    End Sub

    Friend Sub UpdateManagerStatusLabel(ByVal Message As String)
        ' Called by Manager from the worker thread.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf UpdateManagerStatusLabel), Message)
        Else
            If Me.IsDisposed = False Then
                StatusLbl.Text = Message
            End If
        End If
    End Sub

    Friend Sub ShowErrorMessage(ByVal ErrorMessage As String)
        ' May be called from the worker thread. Invoke waits until the message box is dismissed.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf ShowErrorMessage), ErrorMessage)
        Else
            If Me.IsDisposed = False Then
                MessageBox.Show(ErrorMessage & vbNewLine & vbNewLine & _
                                "If this problem persists, run the application with the /debug argument and then check the following log file: " & Log.AppDataPath & "\GroupManagerFreeDebug.txt", _
                                "Error Encountered", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub GroupsListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles GroupsListView.ColumnClick
        SortGroupList(e.Column)
    End Sub

    ''' <summary>
    ''' Only an ascending sort of the same column flips. Clicking column 2 gives Ascending, clicking
    ''' it again gives Descending, and a third click gives Ascending. Clicking column 0 after that
    ''' gives Ascending, because the column differs.
    ''' </summary>
    Friend Sub SortGroupList(ByVal Column As Integer)
        ' A second click on the same column reverses the order.
        If Column = _SortColumn AndAlso _SortOrder = SortOrder.Ascending Then
            _SortOrder = SortOrder.Descending
        Else
            _SortOrder = SortOrder.Ascending
        End If
        _SortColumn = Column

        GroupsListView.ListViewItemSorter = New ListViewComparer(Column, _SortOrder)
        GroupsListView.Sort()
    End Sub

    Private Sub EditBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditBtn.Click
        If GroupsListView.SelectedItems.Count = 0 Then
            MessageBox.Show("Please select a group before attempting to perform this action", "No Group Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        EditSelectedGroup()
    End Sub

    Private Sub GroupsListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupsListView.DoubleClick
        If GroupsListView.SelectedItems.Count > 0 Then
            EditSelectedGroup()
        End If
    End Sub

    ''' <summary>
    ''' This needs at least one selected item, since it reads SelectedItems(0), and both callers
    ''' check that first. With several items selected, only the first is edited, in a modal dialog
    ''' that is disposed when it closes.
    ''' </summary>
    Private Sub EditSelectedGroup()
        Using NewForm As New EditGroupForm()
            NewForm.Group = DirectCast(GroupsListView.SelectedItems(0).Tag, ManagedGroup)
            NewForm.ShowDialog()
        End Using
    End Sub

    Private Sub RefreshBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshBtn.Click
        StartGetManagedGroups()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Me.Close()
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsMenuItem.Click
        Core.ShowOptions()
    End Sub

    Private Sub CheckForUpdatesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesMenuItem.Click
        ' Unlike the silent check on load, this passes False and runs on the UI thread. Whatever
        ' the check throws is caught here and shown to the user.
        Try
            If Core.IsUpdateAvailable(False) Then
                Core.ShowUpdateAvailableMessage()
            Else
                MessageBox.Show("You are running the latest version of this program", "No Update Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Error checking for updates: " & ex.Message, "Error Checking For Updates", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        Using NewForm As New AboutForm()
            NewForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. A silent check reports any failure as "no update".
    ''' </summary>
    Private Sub CheckForUpdatesSilently()
        If Core.IsUpdateAvailable(True) Then
            UpdateAvailable()
        End If
    End Sub

    Private Sub UpdateAvailable()
        ' The check finishes on the worker thread, so showing the message is marshalled to the UI
        ' thread. Nothing is shown if the form has already been disposed.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(AddressOf UpdateAvailable))
        Else
            If Me.IsDisposed = False Then
                Core.ShowUpdateAvailableMessage()
            End If
        End If
    End Sub

End Class
