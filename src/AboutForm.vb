''' <summary>
''' Shows an about dialog that fills in its build date and the running assembly version on load,
''' closes on its button, and opens the website link in the default browser, with a message box if
''' that fails.
''' </summary>
Public Class AboutForm

    'Close btn
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

    Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Populate fields
        Me.BuildDateLbl.Text = "2nd July 2012"
        ' Read from the assembly's version metadata, so it follows each build without editing the
        ' form.
        Me.VersionLbl.Text = My.Application.Info.Version.ToString
    End Sub


    Private Sub WebLinkLbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebLinkLbl.LinkClicked
        'Open Browser on visit website link
        Try
            ' Starting a URL through the shell opens the default browser; any failure falls to the
            ' catch.
            System.Diagnostics.Process.Start("http://www.prinovan.example/Software.html")
        Catch ex As Exception
            ' Shows the same address for manual navigation instead of letting the exception
            ' escape.
            MessageBox.Show("Error launching browser, please manually navigate to http://www.prinovan.example/Software.html", "Error Launching Browser", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
