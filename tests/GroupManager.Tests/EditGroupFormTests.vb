Imports System.IO

Public Class EditGroupFormTests
    Inherits DirectoryTest

    ''' <summary>
    ''' Returns a shown form only once its status reads "Member enumeration complete", so callers'
    ''' asserts see the whole member list; callers dispose it through Using.
    ''' </summary>
    Private Function ShowGroup(Name As String) As EditGroupForm
        Dim Form As New EditGroupForm With {.Group = GetManagedGroup(Name)}
        ' Mono makes a window its thread's only after its Load, where this form starts listing the
        ' members; a window made first has its worker's calls go through Invoke.
        Assert.NotEqual(IntPtr.Zero, Form.Handle)
        Form.Show()
        Pump(Function() Form.StatusLbl.Text = "Member enumeration complete")
        Return Form
    End Function

    <Fact>
    Public Sub Load_ListsTheGroupsMembersWithTheirCount()
        Using Form As EditGroupForm = ShowGroup("Alpha Group")
            ' Reads one named column of every grid row, in display order, into a list that can be
            ' compared with an array.
            Dim Column As Func(Of String, IEnumerable(Of Object)) = Function(Name) Form.MembersDGV.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(Name).Value).ToList()

            Assert.Equal("Alpha Group", Form.GroupNameLbl.Text)
            Assert.Equal("(5 members found)", Form.MemberCountLbl.Text)
            Assert.Equal("Showing:  Users, Contacts, Groups", Form.ShowingLbl.Text)
            ' Users, a contact, a group and a user whose primary group this is, sorted by name.
            Assert.Equal({"Alan Archer", "Alice Adams", "Carl Contact", "Nested Group", "Pat Primary"}, Column("NameCol"))
            ' Users show Yes or No, the contact and the group show N/A, and only Pat Primary is
            ' marked as having this as primary group.
            Assert.Equal({"Yes", "No", "N/A", "N/A", "No"}, Column("DisabledCol"))
            Assert.Equal({False, False, False, False, True}, Column("IsPrimaryGroupCol"))
            Assert.True(Form.RemoveBtn.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveBtn_RefusesPrimaryGroupRowsAndRemovesTheRestOnceConfirmed()
        ' OK, Yes and Close answer whatever confirmations and notices the removal raises.
        Using Form As EditGroupForm = ShowGroup("Alpha Group"),
              Answers As Timer = AnswerDialogs(Form, "OK", "Yes", "Close")
            ' RemoveMembersForm starts removing in its Load too: the removal's first message waits
            ' until a tick of the message loop sees that window up.
            Dim RemovalShown As Boolean = False
            AddHandler Answers.Tick, Sub() RemovalShown = RemovalShown OrElse Application.OpenForms.OfType(Of RemoveMembersForm)().Any()
            ' Blocks the removing thread until RemovalShown is set; SpinUntil here has no timeout,
            ' so the test hangs if the window never appears.
            AddHandler Form.Group.RemoveMembersProgressUpdated, Sub(Message, Severity) Threading.SpinWait.SpinUntil(Function() RemovalShown)
            ' Selects one ordinary member and Pat Primary, whose primary group this is, so one row
            ' is removed and one refused.
            For Each Row As DataGridViewRow In Form.MembersDGV.Rows
                Row.Selected = {"Alice Adams", "Pat Primary"}.Contains(Row.Cells("NameCol").Value)
            Next
            Form.RemoveBtn.PerformClick()
            ' The same status as at load marks the member list read again after the removal.
            Pump(Function() Form.StatusLbl.Text = "Member enumeration complete")

            ' Five members became four: Alice Adams is gone while Pat Primary stays.
            Assert.Equal("(4 members found)", Form.MemberCountLbl.Text)
            Dim Names As List(Of Object) = Form.MembersDGV.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("NameCol").Value).ToList()
            Assert.DoesNotContain("Alice Adams", Names)
            Assert.Contains("Pat Primary", Names)
        End Using
    End Sub

    <Fact>
    Public Sub ExportBtn_WritesTheMemberListAsCsv()
        ' A new empty folder is made the current directory, so the one file found there afterwards
        ' is the export; Finally restores the old directory and deletes the folder.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Dim OldFolder As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Folder
        Try
            Using Form As EditGroupForm = ShowGroup("Beta Group"),
                  Answers As Timer = AnswerDialogs(Form, "Save", "OK")
                ' Export opens a save dialog, answered with Save, then OK for any message that
                ' follows.
                Form.ExportBtn.PerformClick()
            End Using
            ' A header line plus Beta Group's one member, each field quoted; the description field
            ' holds a single space.
            Assert.Equal({"""Name"",""Display Name"",""Disabled"",""Description""", """Alice Adams"",""Alice Adams"",""No"","" """},
                         File.ReadAllLines(Directory.GetFiles(Folder).Single()))
        Finally
            Environment.CurrentDirectory = OldFolder
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
