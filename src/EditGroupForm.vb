''' <summary>
''' Shows the members of one directory group in a grid and lets the user add members, remove them,
''' or export the list to a CSV file. The caller sets Group before showing the form; Load attaches a
''' ProgressUpdated handler that feeds the status label, and FormClosing detaches it. Member loading
''' runs on a background thread, and its results, errors and progress are marshalled back to the UI
''' thread through Invoke before any control is touched. After a removal, after an add confirmed
''' with OK, or after the view options change, the list is reloaded through StartLoadMembers.
''' </summary>
Public Class EditGroupForm
    ''' <summary>
    ''' Set by the caller before the form is shown; Load closes the form at once if it is still
    ''' Nothing.
    ''' </summary>
    Private _Group As ManagedGroup

    Friend Property Group() As ManagedGroup
        Set(ByVal value As ManagedGroup)
            _Group = value
        End Set
        Get
            Return _Group
        End Get
    End Property

    ''' <summary>
    ''' Setting DialogResult on a modal form also closes it.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseBtn.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Setting DialogResult to OK on a modal form closes it and reports OK to the caller.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub EditGroupForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The Try is needed because Load closes the form when Group is Nothing, so this line
            ' can run against a Nothing Group and throw; that failure is only logged.
            RemoveHandler Group.ProgressUpdated, AddressOf Group_ProgressUpdated
        Catch ex As Exception
            Log.WriteDebugEntry("Unable to remove ManagedGroup.ProgressUpdated event handler: " & ex.Message)
        End Try
    End Sub

    Private Sub EditGroupForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Exits before the handler is attached and before any loading starts.
        If Group Is Nothing Then
            MessageBox.Show("No group specified", "Invalid Group", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        UpdateShowingLabel()

        AddBtn.Visible = Not Core.DenyAddMembers
        RemoveBtn.Visible = Not Core.DenyRemoveMembers

        ' When only the Remove button is shown, it takes the Add button's place so no gap is left.
        If AddBtn.Visible = False AndAlso RemoveBtn.Visible Then
            RemoveBtn.Location = AddBtn.Location
        End If

        ' Attached once per form; AddBtn_Click detaches it only while its own dialog is open.
        AddHandler Group.ProgressUpdated, AddressOf Group_ProgressUpdated

        GroupNameLbl.Text = Group.Name

        StartLoadMembers()
    End Sub

    Private Sub StartLoadMembers()
        ' With all three view flags off nothing could be listed, so the form closes; this also
        ' applies when called after the options are edited.
        If Core.ViewUsers = False AndAlso Core.ViewContacts = False AndAlso Core.ViewGroups = False Then
            MessageBox.Show("Please select at least one type of object to show when viewing group membership list (Users, Contacts, or Groups) from the Tools -> Options window. You will not be able to view any group members until you have corrected these settings", _
                            "Invalid Settings Detected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Exit Sub
        End If

        StatusLbl.Text = "Loading group members..."
        MembersDGV.Rows.Clear()

        ' GetMembers runs off the UI thread so the form stays responsive; IsBackground keeps the
        ' thread from holding the process open after exit.
        Dim LoadMembersThread As New Threading.Thread(AddressOf LoadMembers)
        LoadMembersThread.IsBackground = True
        LoadMembersThread.Name = "ENUMERATE_MEMBERS_THREAD"
        LoadMembersThread.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. If GetMembers throws, MemberList stays Nothing, and the Finally
    ''' still calls GetMembersFinished, which treats Nothing as a failed load.
    ''' </summary>
    Private Sub LoadMembers()
        Dim MemberList As List(Of ManagedGroupMember) = Nothing

        Try
            MemberList = Group.GetMembers()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            GetMembersFinished(MemberList)
        End Try
    End Sub

    Friend Sub ShowErrorMessage(ByVal ErrorMessage As String)
        ' Re-enters itself on the UI thread through Invoke; the worker thread waits until the
        ' message box is dismissed.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf ShowErrorMessage), ErrorMessage)
        Else
            ' The form may have closed while the worker ran, so nothing is shown once it is
            ' disposed.
            If Me.IsDisposed = False Then
                MessageBox.Show(ErrorMessage & vbNewLine & vbNewLine & _
                                "If this problem persists, run the application with the /debug argument and then check the following log file: " & Log.AppDataPath & "\GroupManagerFreeDebug.txt", _
                                "Error Encountered", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub Group_ProgressUpdated(ByVal Message As String, ByVal IsErrorMessage As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String, Boolean)(AddressOf Group_ProgressUpdated), Message, IsErrorMessage)
        Else
            If Me.IsDisposed = False Then
                ' Error messages go to a dialog; all other progress text goes to the status label.
                If IsErrorMessage Then
                    ShowErrorMessage(Message)
                Else
                    StatusLbl.Text = Message
                End If
            End If
        End If
    End Sub

    Private Sub GetMembersFinished(ByVal MemberList As List(Of ManagedGroupMember))
        ' Invoke is synchronous, so the worker thread ends only after the grid is filled.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of List(Of ManagedGroupMember))(AddressOf GetMembersFinished), MemberList)
        Else
            If Me.IsDisposed = False Then
                Try
                    ' The controls are re-enabled whether or not the load succeeded.
                    ExportBtn.Enabled = True
                    AddBtn.Enabled = True
                    RemoveBtn.Enabled = True
                    MembersDGV.Enabled = True
                    ProgBar.Visible = False

                    ' Nothing means GetMembers threw; its message was already shown, and the grid
                    ' stays empty.
                    If MemberList Is Nothing Then
                        StatusLbl.Text = "Error encountered"
                        Exit Sub
                    Else
                        StatusLbl.Text = "Member enumeration complete"
                    End If

                    ' Cleared here too: a reload started while another load ran gets both lists
                    ' after the clear in StartLoadMembers.
                    MembersDGV.Rows.Clear()
                    For Each Member As ManagedGroupMember In MemberList
                        ' Each member is appended, so RowCount - 1 indexes the row just added.
                        MembersDGV.Rows.Add()

                        ' The icon depends on the member type; a user gets the disabled icon only
                        ' when Disabled is exactly "Yes". A type matching none of the three keeps
                        ' the image cell's default.
                        If Member.Type = ManagedGroupMember.MemberType.ContactMember Then
                            MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("ImageCol").Value = My.Resources.account_mail_16
                        ElseIf Member.Type = ManagedGroupMember.MemberType.GroupMember Then
                            MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("ImageCol").Value = My.Resources.group_16
                        ElseIf Member.Type = ManagedGroupMember.MemberType.UserMember Then
                            If Member.Disabled = "Yes" Then
                                MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("ImageCol").Value = My.Resources.user_close_16
                            Else
                                MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("ImageCol").Value = My.Resources.user_16
                            End If
                        End If

                        MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("NameCol").Value = Member.Name
                        MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("DisabledCol").Value = Member.Disabled
                        MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("DescriptionCol").Value = Member.Description
                        MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("DistinguishedNameCol").Value = Member.DistinguishedName
                        MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("IsPrimaryGroupCol").Value = Member.IsPrimaryGroup
                        MembersDGV.Rows(MembersDGV.RowCount - 1).Cells("DisplayNameCol").Value = Member.DisplayName
                    Next

                    ' Rows are sorted by name once, after they are all added.
                    MembersDGV.Sort(MembersDGV.Columns("NameCol"), System.ComponentModel.ListSortDirection.Ascending)
                    MembersDGV.ClearSelection()

                    ' For example, three rows give "(3 members found)".
                    MemberCountLbl.Text = "(" & MembersDGV.RowCount & " members found)"
                Catch ex As Exception
                    MessageBox.Show("Unexpected error encountered whilst attempting to add members to grid: " & ex.Message, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        If MembersDGV.SelectedRows.Count = 0 Then
            MessageBox.Show("Please select at least one member before attempting to perform this action", "No Member Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim MemberListToRemove As New List(Of ManagedGroupMember)

        For Each MemberToRemove As DataGridViewRow In MembersDGV.SelectedRows
            ' Compared case-insensitively with "true", so a cell holding either True or "true"
            ' matches. Each such row gets its own warning and is left out of the removal list.
            If String.Compare(MemberToRemove.Cells("IsPrimaryGroupCol").Value, "true", True) = 0 Then
                MessageBox.Show("The user " & MemberToRemove.Cells("NameCol").Value.ToString & " cannot be removed from this group as it is their primary group. Please contact your system administrator for further information", _
                                  "Primary Group", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' Only the distinguished name and the name are copied into the new member objects
                ' handed to the removal dialog.
                MemberListToRemove.Add(New ManagedGroupMember With {.DistinguishedName = MemberToRemove.Cells("DistinguishedNameCol").Value, _
                                                                    .Name = MemberToRemove.Cells("NameCol").Value})
            End If
        Next

        ' When every selected row was a primary group, only the warnings appear and nothing is
        ' removed or reloaded.
        If MemberListToRemove.Count > 0 Then
            ' For example, with two removable rows the prompt asks about "2 member(s)"; any answer
            ' but Yes exits with no removal and no reload.
            If Core.ConfirmRemoval = True Then
                If MessageBox.Show("Are you sure you want to remove " & MemberListToRemove.Count & " member(s) from this group?", "Confirm Member Removal", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If
            ' The Finally makes the reload happen even if the removal dialog throws.
            Try
                Using NewForm As New RemoveMembersForm()
                    NewForm.Group = Me.Group
                    NewForm.MembersToRemove = MemberListToRemove
                    NewForm.ShowDialog()
                End Using
            Finally
                'Regardless of how removal completes, reload the member list
                StartLoadMembers()
            End Try
        End If
    End Sub

    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        ' While the add dialog is open, progress events from the same Group do not reach this
        ' form's status label; the Finally puts the handler back even if the dialog throws. The
        ' list is reloaded only when the dialog returns OK.
        RemoveHandler Group.ProgressUpdated, AddressOf Group_ProgressUpdated
        Try
            Using NewForm As New AddMemberForm()
                NewForm.Group = Me.Group
                If NewForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    StartLoadMembers()
                End If
            End Using
        Finally
            AddHandler Group.ProgressUpdated, AddressOf Group_ProgressUpdated
        End Try
    End Sub

    Private Sub UpdateShowingLabel()
        ' Each selected type adds " Name,", and the last comma is trimmed. For example, Users and
        ' Groups give "Showing:  Users, Groups", with two spaces after the colon.
        Dim ShowingString As String = "Showing: "
        If Core.ViewUsers Then ShowingString &= " Users,"
        If Core.ViewContacts Then ShowingString &= " Contacts,"
        If Core.ViewGroups Then ShowingString &= " Groups,"

        ShowingLbl.Text = ShowingString.TrimEnd(",")
    End Sub

    Private Sub EditViewLinkLbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles EditViewLinkLbl.LinkClicked
        ' After the options window returns, the label and the list are refreshed to match the new
        ' view flags.
        Core.ShowOptions()
        UpdateShowingLabel()
        StartLoadMembers()
    End Sub

    ''' <summary>
    ''' Exports the rows in the grid as they now stand, in their sorted order, rather than querying
    ''' the group again.
    ''' </summary>
    Private Sub ExportBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportBtn.Click
        Dim MemberDescriptionString As String
        Dim MemberDisabledString As String
        Dim MemberDisplayName As String

        Dim RowIndex As Integer
        Dim MemberName As String

        Log.WriteDebugEntry("Exporting members from group " & Group.DistinguishedName)

        Using SaveCSVDialog As New SaveFileDialog()
            SaveCSVDialog.FileName = Group.Name & " members"
            SaveCSVDialog.Filter = "Comma Separated Value Files (*.csv)|*.csv"

            If SaveCSVDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' The file is opened for appending below, so deleting any existing file first
                    ' makes the file hold only this export.
                    If System.IO.File.Exists(SaveCSVDialog.FileName) = True Then
                        Log.WriteDebugEntry(SaveCSVDialog.FileName & " already exists, attempting to delete...")
                        System.IO.File.Delete(SaveCSVDialog.FileName)
                        Log.WriteDebugEntry("File deleted successfully")
                    End If

                    Using FileWriter As New System.IO.StreamWriter(SaveCSVDialog.FileName, True)
                        Log.WriteDebugEntry("Writing CSV headers")
                        FileWriter.WriteLine("""Name"",""Display Name"",""Disabled"",""Description""")

                        For RowIndex = 0 To MembersDGV.RowCount - 1
                            MemberName = MembersDGV.Rows(RowIndex).Cells("NameCol").Value
                            ' Empty or Nothing cells become a single space, so the Replace calls
                            ' below never run on Nothing and each field is still written in
                            ' quotes.
                            If String.IsNullOrEmpty(MemberName) Then MemberName = " "

                            Log.WriteDebugEntry("Writing details for " & MemberName & " to CSV file")

                            MemberDisplayName = MembersDGV.Rows(RowIndex).Cells("DisplayNameCol").Value
                            If String.IsNullOrEmpty(MemberDisplayName) Then MemberDisplayName = " "

                            MemberDisabledString = MembersDGV.Rows(RowIndex).Cells("DisabledCol").Value
                            If String.IsNullOrEmpty(MemberDisabledString) Then MemberDisabledString = " "

                            MemberDescriptionString = MembersDGV.Rows(RowIndex).Cells("DescriptionCol").Value
                            If String.IsNullOrEmpty(MemberDescriptionString) Then MemberDescriptionString = " "

                            ' Each field is wrapped in quotes, and any quote inside it is doubled.
                            ' For example, a description of Say "hi" is written as "Say ""hi""".
                            FileWriter.WriteLine("""" & MemberName.Replace("""", """""") & """," & _
                                                  """" & MemberDisplayName.Replace("""", """""") & """," & _
                                                  """" & MemberDisabledString.Replace("""", """""") & """," & _
                                                  """" & MemberDescriptionString.Replace("""", """""") & """")
                        Next
                    End Using
                    Log.WriteDebugEntry("Finished writing to CSV file")
                    MessageBox.Show("Member list exported to CSV file successfully", "Export Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    ' A failure to delete, open or write the file is logged and shown here instead
                    ' of the success message.
                    Log.WriteDebugEntry("Error exporting member list: " & ex.Message)
                    MessageBox.Show("Error writing to CSV file: " & ex.Message, "Error Exporting Members", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub
End Class
