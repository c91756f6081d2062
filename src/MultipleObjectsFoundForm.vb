''' <summary>
''' Lets the user pick one member when a search matched two or more. The caller sets MultipleObjects
''' before showing the form. Load adds one grid row per member, stores the member itself in the
''' row's Tag, and sorts the rows by name. OK, or a double-click on a data row, copies the selected
''' row's Tag into SelectedObject and sets DialogResult to OK. Cancel sets DialogResult to Cancel,
''' leaving SelectedObject unset.
''' </summary>
Public Class MultipleObjectsFoundForm
   Friend Property SelectedObject() As ManagedGroupMember

   Friend Property MultipleObjects() As List(Of ManagedGroupMember)

   Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
   End Sub

   Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
      ' ObjectSelected reads only SelectedRows(0), so exactly one selected row is required here.
      If Me.ResultsDGV.SelectedRows.Count <> 1 Then
         MessageBox.Show("Please select a single object from the grid before clicking OK", "Invalid Number Of Objects Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Exit Sub
      End If

      ObjectSelected()
   End Sub

   Private Sub MultipleObjectsFoundForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      ' A missing list, or one with fewer than two members, is treated as a caller error, so the
      ' form closes with an empty grid.
      If Me.MultipleObjects Is Nothing OrElse Me.MultipleObjects.Count < 2 Then
         MessageBox.Show("MultipleObjects list contains less than 2 objects", "Internal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
         Me.Close()
         Exit Sub
      End If

      For Each Member As ManagedGroupMember In Me.MultipleObjects
         Try
            Me.ResultsDGV.Rows.Add()

            Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("NameCol").Value = Member.Name
            Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("DisplayNameCol").Value = Member.DisplayName
            Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("DisabledCol").Value = Member.Disabled
            Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("DescriptionCol").Value = Member.Description
            ' Keeping the member in the Tag lets a row be matched to its member after the sort at
            ' the end of Load.
            Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Tag = Member

            ' A member whose type matches none of these branches keeps an empty icon cell.
            If Member.Type = ManagedGroupMember.MemberType.ContactMember Then
               Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("IconCol").Value = My.Resources.account_mail_16

            ElseIf Member.Type = ManagedGroupMember.MemberType.GroupMember Then
               Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("IconCol").Value = My.Resources.group_16

            ElseIf Member.Type = ManagedGroupMember.MemberType.UserMember Then
               ' Disabled is compared with the text "Yes", so only that exact value shows the
               ' closed-user icon.
               If Member.Disabled = "Yes" Then
                  Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("IconCol").Value = My.Resources.user_close_16
               Else
                  Me.ResultsDGV.Rows(Me.ResultsDGV.RowCount - 1).Cells("IconCol").Value = My.Resources.user_16
               End If
            End If

         Catch ex As Exception
            MessageBox.Show("Error adding " & Member.Name & " to grid: " & ex.Message, "Error Adding Result To Grid", MessageBoxButtons.OK, MessageBoxIcon.Error)
         End Try
      Next

      Me.ResultsDGV.Sort(Me.ResultsDGV.Columns("NameCol"), System.ComponentModel.ListSortDirection.Ascending)
   End Sub

   Private Sub ObjectSelected()
      If Me.ResultsDGV.SelectedRows(0).Tag Is Nothing Then
         MessageBox.Show("Internal error: No data is associated with the selected object", "Internal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
         Exit Sub
      End If

      Me.SelectedObject = DirectCast(Me.ResultsDGV.SelectedRows(0).Tag, ManagedGroupMember)
      Me.DialogResult = Windows.Forms.DialogResult.OK
   End Sub

   Private Sub ResultsDGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultsDGV.CellDoubleClick
      ' A RowIndex of -1 means the column header, so double-clicking a header selects nothing.
      If e.RowIndex <> -1 Then
         ObjectSelected()
      End If
   End Sub
End Class
