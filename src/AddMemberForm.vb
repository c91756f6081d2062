Imports System.Threading

''' <summary>
''' Dialog that queues domain objects in MembersListBox and then adds them all to Group on a
''' background thread. Group must be set before the form is shown.
''' </summary>
Public Class AddMemberForm

    Friend Property Group() As ManagedGroup
    
#Region " Form Initialization "

    Private Sub AddMemberForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Check if a ManagedGroup object has been set
        If Me.Group Is Nothing Then
            ' The form stays open with an empty type list, so every Add click stops at the
            ' missing-type check.
            MessageBox.Show("No group specified", "No Group Specified", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Log.WriteDebugEntry("AddMemberForm loaded without Group property populated")
            Exit Sub
        End If

        ' Set up form according to Group variable
        Me.UpdateTypeList() ' Update types of objects that can be added
        Me.Text = "Add Members To " & Me.Group.Name ' Set form title to selected group
        AddHandler Group.ProgressUpdated, AddressOf Group_ProgressUpdated ' Wire ProgressUpdated event for Group
    End Sub

#End Region

    ' Handles Add Button click event
    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        ' Check that the name of an object to add has been entered
        If String.IsNullOrEmpty(Me.MemberBox.Text) Then
            MessageBox.Show("Please enter the name of the new member that you would like to add to this group", "No Member Specified", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Check that an object type as been specified
        If Me.MemberTypeBox.SelectedItem Is Nothing Then
            MessageBox.Show("Please select the type of object (user, contact, or group) that you would like to add to this group", "No Member Type Specified", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Set up GUI for searching
        Me.StatusLbl.Text = "Searching domain for " & Me.MemberBox.Text & "..." ' Update status label
        ' This also disables OKBtn, so the queue cannot be submitted while a search is running.
        DisableForm() ' Disable form controls

        ' Prepare arguments structure to send to object which searched for objects in the domain
        Dim findArgs As New ManagedGroupMember.FindMemberArgs
        ' Set the name
        findArgs.Name = MemberBox.Text

        ' Set the type based on what is selected in the MemberTypeBox
        If Me.MemberTypeBox.SelectedItem.ToString = "User" Then
            ' These strings must match the ones added in UpdateTypeList. An unmatched string
            ' leaves findArgs.Type at its default value.
            findArgs.Type = ManagedGroupMember.MemberType.UserMember
        ElseIf Me.MemberTypeBox.SelectedItem.ToString = "Contact" Then
            findArgs.Type = ManagedGroupMember.MemberType.ContactMember
        ElseIf Me.MemberTypeBox.SelectedItem.ToString = "Group" Then
            findArgs.Type = ManagedGroupMember.MemberType.GroupMember
        End If

        ' Start the search in a new thread
        Dim addThread As New Thread(AddressOf StartFindObjects)
        ' A background thread does not keep the process alive if the dialog is closed mid-search.
        addThread.IsBackground = True
        addThread.Name = "FIND_NEW_MEMBER_THREAD"
        ' The argument travels as Object, so StartFindObjects must cast it back to FindMemberArgs.
        addThread.Start(findArgs)
    End Sub

#Region " Searching Code "

    ''' <summary>
    ''' On failure the error is shown and DialogResult is not set, so the dialog stays open with its
    ''' controls enabled again, ready for a retry.
    ''' </summary>
    Private Sub StartAddToGroup(ByVal NewMembers As Object)
        Try
            ' Try adding all of the found objects to the group
            Dim successCount As Integer = Me.Group.AddMembers(NewMembers)
            AddToGroupFinished(successCount)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            FindObjectsFinished(Nothing)
        End Try
    End Sub

    Private Sub AddToGroupFinished(ByVal SuccessCount As Integer)
        If Me.InvokeRequired Then
            ' Need to invoke this call because event came from another thread
            Me.Invoke(New Action(Of Integer)(AddressOf AddToGroupFinished), SuccessCount)
        Else
            ' Show the result of the operation
            If Not Me.IsDisposed Then
                ' Form is not disposed, probably means that the creating forms is not closing or closed
                MessageBox.Show(SuccessCount & " new member(s) successfully added to group", "Operation Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting DialogResult closes the modal dialog. It is set to OK even when zero
                ' members were added.
                Me.DialogResult = Windows.Forms.DialogResult.OK ' Set dialog result
            End If
        End If
    End Sub

    ' Starts finding objects in the domain in a separate thread
    Private Sub StartFindObjects(ByVal Args As Object)
        ' Declare variable to hold the results that would be retrieved from the searching method
        Dim results As List(Of ManagedGroupMember) = Nothing

        Try
            ' Start the search operation and return the results
            results = ManagedGroupMember.FindObjectsInDomain(Args)
        Catch ex As Exception
            ' Display error message
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs in Finally so the controls are re-enabled even when the search throws. In that
            ' case results is still Nothing, which FindObjectsFinished reports as "Error
            ' encountered" after the error box.
            FindObjectsFinished(results)
        End Try
    End Sub

    ' Call this function from the separate thread when the searching for objects in the domain is complete,
    ' or with Nothing when adding them failed
    Private Sub FindObjectsFinished(ByVal Results As List(Of ManagedGroupMember))
        ' Invoke is synchronous, so the search thread waits here until this handling ends,
        ' including any modal chooser dialog.
        If Me.InvokeRequired Then
            ' Need to invoke this call because event came from another thread
            Me.Invoke(New Action(Of List(Of ManagedGroupMember))(AddressOf FindObjectsFinished), Results)
        Else
            ' Update progress label
            If Me.IsDisposed = False Then
                ' Does not apply if the creating window is already closed
                Try
                    Me.EnableForm() ' Enable the form
                    ' Nothing means the search or the adding threw. An empty list means the search
                    ' ran but found no match.
                    If Results Is Nothing Then
                        Me.StatusLbl.Text = "Error encountered"
                    Else
                        Me.StatusLbl.Text = "Ready"
                        ' If one object was found, add it to the list box
                        ' If more than one object was found, ask the user which object to add
                        ' If no objects were found, display an error message
                        If Results.Count > 1 Then
                            ' Let the user choose among the found objects
                            Using multiform As New MultipleObjectsFoundForm
                                ' The found objects must be assigned before ShowDialog so the
                                ' chooser can list them.
                                multiform.MultipleObjects() = Results ' Set found objects
                                If multiform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    ' A member is queued only when the user confirms a choice.
                                    ' Cancelling queues nothing.
                                    AddToList(multiform.SelectedObject())
                                End If
                            End Using
                        ElseIf Results.Count = 0 Then
                            MessageBox.Show("No object with the specified name could be found in the domain", "No Results Found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            ' Single object was found to add
                            AddToList(Results(0))
                        End If
                        ' Focus returns to the name box so the next name can be typed straight
                        ' away.
                        Me.MemberBox.Focus() ' Focus on member search text box
                    End If
                    ' Enable OKBtn if there are any items in the list
                    Me.OKBtn.Enabled = (Me.MembersListBox.Items.Count > 0)
                Catch ex As Exception
                    MessageBox.Show("Unexpected error: " & ex.Message, "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

#End Region

#Region " GUI Helper Methods "

    Private Sub RemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtn.Click
        ' Remove does nothing when no row is selected, so SelectedIndex is never -1 here.
        If Me.MembersListBox.SelectedItem IsNot Nothing Then
            ' Remove the selected member
            Me.MembersListBox.Items.RemoveAt(Me.MembersListBox.SelectedIndex)
            ' Enable OKBtn if there are any items in the list
            Me.OKBtn.Enabled = (Me.MembersListBox.Items.Count > 0)
        End If
    End Sub

    ' Adds an object to the MembersListBox
    Private Sub AddToList(ByVal Member As ManagedGroupMember)
        If Me.IsMemberAlreadyInList(Member.DistinguishedName) Then
            MessageBox.Show("The specified object is already in the list of objects ready to be added to this group when you click the OK button", "Object Already In List", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' The object is not already in the list, add it
            Me.MemberBox.Clear()
            ' MemberBox is cleared only when the member is queued. A duplicate leaves the typed
            ' name in place for editing.
            Me.MembersListBox.Items.Add(Member)
        End If
    End Sub

    ' Check if a member is already in the ListBox
    Private Function IsMemberAlreadyInList(ByVal DistinguishedName As String) As Boolean
        ' Check if the member is in the ListBox
        For Each obj As ManagedGroupMember In Me.MembersListBox.Items
            ' Duplicates are matched by distinguished name, ignoring case.
            If String.Compare(obj.DistinguishedName, DistinguishedName, True) = 0 Then
                Return True ' Yes, already in ListBox
            End If
        Next
        Return False ' Not in ListBox
    End Function

    ' Enables the form controls (Add, Remove, member name, etc...)
    Private Sub EnableForm()
        Me.AddBtn.Enabled = True
        ' OKBtn is left alone here. Callers set it from the list count.
        Me.RemoveBtn.Enabled = True
        Me.MemberBox.Enabled = True
        Me.ProgBar.Visible = False
    End Sub

    ' Disables all form controls (Add, Remove, OK, etc...)
    Private Sub DisableForm()
        Me.AddBtn.Enabled = False
        Me.RemoveBtn.Enabled = False
        Me.MemberBox.Enabled = False
        Me.ProgBar.Visible = True
        Me.OKBtn.Enabled = False
    End Sub

    ' Shows an error message
    Private Sub ShowErrorMessage(ByVal Message As String)
        ' Invoke blocks the worker thread until the user dismisses the message box.
        If Me.InvokeRequired Then
            ' Need to invoke this call because event came from another thread
            Me.Invoke(New Action(Of String)(AddressOf ShowErrorMessage), Message)
        Else
            ' Show message only if form is not disposed (probably means form is closing/closed)
            If Not Me.IsDisposed Then
                MessageBox.Show(Message, "Error Encountered", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ' Update status label text
    Private Sub UpdateStatusLabel(ByVal Message As String)
        If Me.InvokeRequired Then
            ' Need to invoke this call because event came from another thread
            Me.Invoke(New Action(Of String)(AddressOf UpdateStatusLabel), Message)
        Else
            ' Update status label text
            If Not Me.IsDisposed Then
                ' Form is not disposed, probably means that the creating forms is not closing or closed
                Me.StatusLbl.Text = Message
            End If
        End If
    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' This can be raised on the worker thread, so both branches go through helpers that marshal to
    ''' the UI thread.
    ''' </summary>
    Private Sub Group_ProgressUpdated(ByVal Message As String, ByVal IsError As Boolean)
        ' This is called when the current ManagedGroup posts a message and needs to take a certain action
        If IsError Then
            ' This is an error. Show it in a messagebox
            ShowErrorMessage(Message)
        Else
            ' This is not an error. Just update the status label
            UpdateStatusLabel(Message)
        End If
    End Sub

    Private Sub AddMemberForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Group may be Nothing if Load exited early without adding the handler, so a failure here
        ' is ignored.
        Try
            ' Remove the event handler
            RemoveHandler Group.ProgressUpdated, AddressOf Group_ProgressUpdated
        Catch ex As Exception
            ' Ignore errors here
        End Try
    End Sub

#End Region

    ' Updates the type of objects that can be added based on the configuration setup
    Private Sub UpdateTypeList()
        ' Clear existing list
        Me.MemberTypeBox.Items.Clear()

        ' Set objects that can be added based on configuration setup
        If Core.AddUsers Then Me.MemberTypeBox.Items.Add("User")
        If Core.AddGroups Then Me.MemberTypeBox.Items.Add("Group")
        If Core.AddContacts Then Me.MemberTypeBox.Items.Add("Contact")

        ' Set selected item to first item, if there are items
        If Me.MemberTypeBox.Items.Count > 0 Then
            ' Selecting the first type means AddBtn's type check only fails when the configuration
            ' allows no types.
            Me.MemberTypeBox.SelectedIndex = 0
        End If
    End Sub

    ' Cancels form and closes it
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel ' Cancel form and closes it
    End Sub

    ' Submits new members to be added to the group
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        ' OKBtn is normally disabled while the list is empty, so this check is a fallback.
        If Me.MembersListBox.Items.Count < 1 Then
            MessageBox.Show("Please add at least one item to the new members list before clicking the OK button", "No New Members Specified", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Update progress label
        Me.StatusLbl.Text = "Adding new members to group..."

        ' Set up form
        DisableForm()

        ' Set up a collection to hold the new members
        Dim newMembers As New List(Of ManagedGroupMember)

        ' Add all new members to the collection
        For Each Member As ManagedGroupMember In Me.MembersListBox.Items
            ' The list is copied on the UI thread so the worker never reads ListBox items across
            ' threads.
            newMembers.Add(Member)
        Next

        ' Start adding operation in another thread
        Dim addThread As New Thread(AddressOf StartAddToGroup)
        addThread.IsBackground = True
        addThread.Name = "ADD_MEMBERS_THREAD"
        addThread.Start(newMembers) ' Pass the newMembers collection to the thread
    End Sub

End Class
