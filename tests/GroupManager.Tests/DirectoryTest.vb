Imports System.IO

''' <summary>
''' Gives each test a copy of test.ldif as the directory, so that a run does not change it, and a
''' main window for Manager to report to, as the program sets it at start.
''' </summary>
Public MustInherit Class DirectoryTest
    Implements IDisposable

    Protected ReadOnly DirectoryFile As String = Path.GetTempFileName()

    Protected Sub New()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "test.ldif"), DirectoryFile, True)
        Environment.SetEnvironmentVariable("DIRECTORY_LDIF", DirectoryFile)
        Core.GroupMembershipList = New List(Of String)
        Core.MainFormInstance = New MainForm()
    End Sub

    ''' <summary>A group of the test directory, as the main window gets it.</summary>
    Friend Shared Function GetManagedGroup(Name As String) As ManagedGroup
        Return Manager.GetManagedGroups("test.manager").ManagedGroups.Single(Function(g) g.Name = Name)
    End Function

    Friend Shared Function Find(Name As String, Type As ManagedGroupMember.MemberType) As List(Of ManagedGroupMember)
        Return ManagedGroupMember.FindObjectsInDomain(New ManagedGroupMember.FindMemberArgs With {.Name = Name, .Type = Type})
    End Function

    ''' <summary>Runs the message loop until the condition holds or 20 seconds pass.</summary>
    Friend Shared Sub Pump(Condition As Func(Of Boolean))
        Dim Deadline As DateTime = Now.AddSeconds(20)
        Do Until Condition() OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Clicks, in every other open window, the first button whose text is one of Answers, as a
    ''' user answers the program's dialogs and message boxes while a modal window waits.
    ''' </summary>
    Friend Shared Function AnswerDialogs(Owner As Form, ParamArray Answers As String()) As Timer
        Dim Clicker As New Timer With {.Interval = 200}
        AddHandler Clicker.Tick, Sub()
                                     For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                         If Dialog Is Owner Then Continue For
                                         Dim Answer As Button = Buttons(Dialog).FirstOrDefault(Function(b) b.Enabled AndAlso Answers.Contains(b.Text))
                                         If Answer IsNot Nothing Then Answer.PerformClick()
                                     Next
                                 End Sub
        Clicker.Start()
        Return Clicker
    End Function

    Private Shared Function Buttons(Parent As Control) As IEnumerable(Of Button)
        Return Parent.Controls.OfType(Of Button)().Concat(Parent.Controls.Cast(Of Control)().SelectMany(Function(c) Buttons(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Core.MainFormInstance.Dispose()
        File.Delete(DirectoryFile)
    End Sub

End Class
