''' <summary>
''' Checks the options dialog and the about box, which need no directory copy.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub ShowOptions_ShowsSettingsThatCannotBeChangedAndOkClosesIt()
        Dim AllFixed As Boolean? = Nothing
        ' Both timers tick while ShowOptions runs: Watch records whether every checkbox in the
        ' options window is disabled, and AnswerDialogs, with no owner to skip, clicks OK to close
        ' it.
        Using Watch As New Timer With {.Interval = 50},
              Answers As Timer = DirectoryTest.AnswerDialogs(Nothing, "OK")
            AddHandler Watch.Tick, Sub()
                                       Dim Options As OptionsForm = Application.OpenForms.OfType(Of OptionsForm)().FirstOrDefault()
                                       If Options IsNot Nothing Then AllFixed = Options.Controls.OfType(Of CheckBox)().All(Function(c) Not c.Enabled)
                                   End Sub
            Watch.Start()
            Core.ShowOptions()
        End Using

        ' AllFixed stays Nothing if the options window never appeared, and Assert.True fails on
        ' Nothing.
        Assert.True(AllFixed)
        Assert.True(Core.CheckForUpdates AndAlso Core.ConfirmRemoval AndAlso Core.ViewUsers AndAlso Core.ViewContacts AndAlso Core.ViewGroups)
    End Sub

    <Fact>
    Public Sub AboutForm_ShowsTheProgramsVersion()
        Using Form As New AboutForm()
            Form.Show()
            Assert.Equal(GetType(Core).Assembly.GetName().Version.ToString(), Form.VersionLbl.Text)
        End Using
    End Sub

End Class
