''' <summary>
''' Runs a member removal on a background thread, shows its progress in a status label and a log
''' list, and lets the user close the form only once the removal ends. Callers must set Group and
''' MembersToRemove before the form loads. Load then subscribes to the group's progress event and
''' starts a worker thread, which calls Group.RemoveMembers and then RemoveMembersFinished. Both the
''' progress and completion calls come in on the worker thread and are marshalled to the UI thread
''' with Invoke. Cancel requests pass through CancelOperation to the group, and closing stays
''' blocked until EnableFormClose sets _AllowClose.
''' </summary>
Public Class RemoveMembersForm

    Private _Expanded As Boolean = False
    ''' <summary>
    ''' Stays False until the removal ends, so FormClosing cancels every close attempt while the
    ''' worker runs, the title bar close included.
    ''' </summary>
    Private _AllowClose As Boolean = False
    Private _Group As ManagedGroup
    Private _MembersToRemove As List(Of ManagedGroupMember)
    ''' <summary>
    ''' Set once by CancelOperation; it stops a second cancel request and selects the cancelled
    ''' branch in RemoveMembersFinished.
    ''' </summary>
    Private _Cancelled As Boolean = False

    Friend Property Group() As ManagedGroup
        Get
            Return _Group
        End Get
        Set(ByVal value As ManagedGroup)
            _Group = value
        End Set
    End Property

    Friend Property MembersToRemove() As List(Of ManagedGroupMember)
        Get
            Return _MembersToRemove
        End Get
        Set(ByVal value As List(Of ManagedGroupMember))
            _MembersToRemove = value
        End Set
    End Property

    Private Sub DetailsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsBtn.Click
        ' Toggles between a collapsed height of 210 and an expanded height of 429 that reveals the
        ' log list; the width is kept.
        _Expanded = Not _Expanded

        If _Expanded Then
            DetailsBtn.Text = "Hide Details"
            Me.Size = New Size(Me.Width, 429)
            ' Column 0 is resized on expand so that entries added while the list was hidden fit
            ' their text.
            Me.LogListView.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        Else
            DetailsBtn.Text = "Show Details"
            Me.Size = New Size(Me.Width, 210)
        End If

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' The button text doubles as state: it reads "Close" only after EnableFormClose, so any
        ' earlier click requests a cancel instead.
        If CancelBtn.Text = "Close" Then
            Me.Close()
        Else
            CancelOperation()
        End If
    End Sub

    Private Sub RemoveMembersForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Before completion the close is simply refused. After completion CancelOperation still
        ' runs, and it does nothing if a cancel was already requested.
        If Not _AllowClose Then
            e.Cancel = True
        Else
            CancelOperation()
        End If
    End Sub

    Private Sub CancelOperation()
        ' Setting the flag and disabling the button keep repeated clicks from sending more than
        ' one cancel; EnableFormClose re-enables the button later.
        If Not _Cancelled Then
            _Cancelled = True

            CancelBtn.Enabled = False
            CancelBtn.Text = "Cancelling..."
            Me.Text = "Cancelling..."
            ' The cancel entry uses image index 0, while progress entries use the severity's
            ' integer value as their image index.
            LogListView.Items.Add(New ListViewItem(Now.ToString & " - User requested cancel", 0))
            Group.CancelCurrentOperation()
        End If
    End Sub

    Private Sub RemoveMembersForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If either property is missing, no handler is attached and no worker thread is started.
        If Group Is Nothing OrElse MembersToRemove Is Nothing Then
            MessageBox.Show("No group specified or no group members specified. Please report this error to support@vendor.example", "Group Or MembersToRemove Not Populated", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If _Group Is Nothing Then
                Log.WriteDebugEntry("RemoveMembers Form loaded without Group property populated")
            Else
                Log.WriteDebugEntry("RemoveMembers Form loaded without MembersToRemove property populated")
            End If
        Else
            ' The handler is attached before the thread starts, so no progress message raised
            ' during RemoveMembers is missed.
            AddHandler Group.RemoveMembersProgressUpdated, AddressOf Group_RemoveMembersProgressUpdated

            With New Threading.Thread(AddressOf RemoveMembers)
                ' As a background thread, it does not keep the process alive if the application
                ' exits mid-removal.
                .IsBackground = True
                .Name = "REMOVE_MEMBERS_THREAD"
                .Start()
            End With
        End If
    End Sub

    Private Sub EnableFormClose()
        _AllowClose = True

        CancelBtn.Enabled = True
        CancelBtn.Text = "Close"
        Me.Text = "Operation Complete"
        ProgBar.Style = ProgressBarStyle.Blocks
    End Sub

    Private Sub RemoveMembers()
        ' Stays 0 if RemoveMembers throws, so the completion summary then reports zero removals.
        Dim Success As Integer = 0
        Try
            Success = Group.RemoveMembers(MembersToRemove)
        Catch ex As Exception
            Group_RemoveMembersProgressUpdated("Fatal error encountered", ManagedGroup.ProgressMessageSeverity.Fatal)
            Log.WriteDebugEntry("Fatal error encountered during member removal: " & ex.Message)
        Finally
            ' The Finally block makes the form closeable whether the removal succeeds, throws or
            ' is cancelled.
            RemoveMembersFinished(Success)
        End Try

    End Sub

    Private Sub Group_RemoveMembersProgressUpdated(ByVal Message As String, ByVal Severity As ManagedGroup.ProgressMessageSeverity)
        ' Reached from the group's event and from the worker's catch block; Invoke blocks the
        ' worker until the UI thread has applied the update.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String, ManagedGroup.ProgressMessageSeverity)(AddressOf Group_RemoveMembersProgressUpdated), New Object() {Message, Severity})
        Else
            ' Updates that arrive after the form is disposed are dropped.
            If Not Me.IsDisposed Then
                StatusLbl.Text = Message
                LogListView.Items.Add(New ListViewItem(Now.ToString & " - " & Message, CInt(Severity)))
            End If
        End If
    End Sub

    Private Sub RemoveMembersFinished(ByVal Success As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Integer)(AddressOf RemoveMembersFinished), New Object() {Success})
        Else
            If Not Me.IsDisposed Then
                EnableFormClose()

                ' Cancellation is checked before the count, so 5 of 5 removed with a cancel
                ' request still shows the cancelled message. Otherwise 3 of 3 counts as success,
                ' while 2 of 3 takes the warnings branch and reports "2 / 3".
                If _Cancelled Then
                    MessageBox.Show("Operation cancelled. " & Success & " member(s) have been removed from this group", "Operation Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    StatusLbl.Text = "Cancelled"
                    StatusImg.Image = My.Resources.hijack_16
                ElseIf Success = MembersToRemove.Count Then
                    StatusLbl.Text = "Operation completed successfully"
                    StatusImg.Image = My.Resources.ok_16
                    MessageBox.Show("Operation completed successfully. " & Success & " member(s) have been removed from this group", "Operation Completed Successfully", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    StatusLbl.Text = "Operation completed with warnings"
                    StatusImg.Image = My.Resources.hijack_16
                    MessageBox.Show("Operation completed with warnings, please click the Show Details button and review the log. " & Success & " / " & MembersToRemove.Count & " members removed successfully", "Operation Completed With Warnings", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End If
    End Sub
End Class
