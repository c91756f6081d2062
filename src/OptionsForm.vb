''' <summary>
''' Closes the options dialog when shown modally: Cancel closes it at once, while OK first checks
''' that at least one object type is ticked for adding members and for viewing membership.
''' </summary>
Public Class OptionsForm

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' Setting DialogResult closes the modal form and hands Cancel to the caller of ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        'check for at least one member type selection when adding users
        If FindUsersChk.Checked = False AndAlso FindGroupsChk.Checked = False AndAlso FindContactsChk.Checked = False Then
            MessageBox.Show("Please select at least one type of object to find when adding new members to groups (Users, Contacts, or Groups)", "No Member Type Selected", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Leaving without setting DialogResult keeps the dialog open so the user can correct
            ' the checkboxes.
            Exit Sub
        End If

        'check for at least one member type selection when viewing group membership
        If ShowUsersChk.Checked = False AndAlso ShowGroupsChk.Checked = False AndAlso ShowContactsChk.Checked = False Then
            MessageBox.Show("Please select at least one type of object to find when viewing group membership (Users, Contacts, or Groups)", "No Member Type Selected", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Reached only when both checkbox sets pass, so OK never returns with either set empty.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
