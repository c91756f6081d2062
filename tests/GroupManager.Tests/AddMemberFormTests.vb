''' <summary>
''' Drives AddMemberForm through its buttons against the copied test directory. Each search types a
''' name, clicks Add and pumps the message loop until Add is enabled again, while AnswerDialogs
''' clicks OK on any message box the form raises. One test checks that a repeated search leaves one
''' queued entry and that OK writes it to the group. The other test makes the add fail and checks
''' the form's controls afterwards.
''' </summary>
Public Class AddMemberFormTests
    Inherits DirectoryTest

    ''' <summary>
    ''' Waits until Add is enabled again so the caller sees the search's outcome; Pump gives up
    ''' after 20 seconds.
    ''' </summary>
    Private Shared Sub Search(Form As AddMemberForm, Name As String)
        Form.MemberBox.Text = Name
        Form.AddBtn.PerformClick()
        Pump(Function() Form.AddBtn.Enabled)
    End Sub

    <Fact>
    Public Sub Ok_AddsTheQueuedMembersAfterRefusingADuplicate()
        Using Form As New AddMemberForm With {.Group = GetManagedGroup("Beta Group")},
              Answers As Timer = AnswerDialogs(Form, "OK")
            Form.Show()
            Search(Form, "zed")
            Search(Form, "zed")
            ' The second "zed" search finds the same user, yet the list holds it once, so the form
            ' refused the duplicate.
            Assert.Equal({"Zed Outsider"}, Form.MembersListBox.Items.Cast(Of ManagedGroupMember)().Select(Function(m) m.Name))

            Form.OKBtn.PerformClick()
            Pump(Function() Form.DialogResult = DialogResult.OK)
            Assert.Equal(DialogResult.OK, Form.DialogResult)
        End Using
        ' Read afresh after the form is gone: Beta Group's existing member plus the added one,
        ' sorted so the order of return does not matter.
        Assert.Equal({"Alice Adams", "Zed Outsider"}, GetManagedGroup("Beta Group").GetMembers().Select(Function(m) m.Name).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub Ok_LeavesTheFormReadyForARetryWhenAddingThrows()
        Dim OldPath As String = Log.AppDataPath
        Using Form As New AddMemberForm With {.Group = GetManagedGroup("Beta Group")},
              Answers As Timer = AnswerDialogs(Form, "OK")
            Form.Show()
            Search(Form, "zed")
            ' A debug log that cannot be written makes AddMembers throw.
            Log.AppDataPath = DirectoryFile
            Log.DebugEnabled = True
            Try
                Form.OKBtn.PerformClick()
                ' "Error encountered" is the status that shows the failure has been handled.
                Pump(Function() Form.StatusLbl.Text = "Error encountered")
            Finally
                Log.DebugEnabled = False
                Log.AppDataPath = OldPath
            End Try
            ' After the failure both buttons are enabled and the progress bar hidden, so OK can be
            ' pressed again.
            Assert.True(Form.OKBtn.Enabled)
            Assert.True(Form.AddBtn.Enabled)
            Assert.False(Form.ProgBar.Visible)
        End Using
    End Sub

End Class
