''' <summary>
''' Holds application-wide shared state and the update check. The state is the current user's group
''' list, a set of feature options each paired with a SetViaGpo flag, three Deny flags, the current
''' user name and the main form reference. IsUpdateAvailable downloads a version string and compares
''' it with the running assembly's version. ShowUpdateAvailableMessage then offers to open the
''' download page, and ShowOptions shows the options dialog modally.
''' </summary>
Class Core

    ''' <summary>Holds the current user's groups</summary>
    Public Shared Property GroupMembershipList() As List(Of String)
        Get
            Return Core._GroupMembershipList
        End Get
        Set(value As List(Of String))
            Core._GroupMembershipList = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list, so the getter returns a usable list unless the setter has been
    ''' given Nothing.
    ''' </summary>
    Private Shared _GroupMembershipList As New List(Of String)

    ''' <summary>Stores the URL for downloading this app once it is released</summary>
    Private Shared DOWNLOAD_URL As String = "http://downloads.example/Software/GroupMan/GroupManagerFreeInstaller.zip"
    ''' <summary>
    ''' Each option below defaults to enabled and its SetViaGpo companion to False; nothing in this
    ''' class changes them.
    ''' </summary>
    Public Shared CheckForUpdates As Boolean = True
    Public Shared CheckForUpdatesSetViaGpo As Boolean = False
    Public Shared ConfirmRemoval As Boolean = True
    Public Shared ConfirmRemovalSetViaGpo As Boolean = False
    Public Shared AddUsers As Boolean = True
    Public Shared AddUsersSetViaGpo As Boolean = False
    Public Shared AddContacts As Boolean = True
    Public Shared AddContactsSetViaGpo As Boolean = False
    Public Shared AddGroups As Boolean = True
    Public Shared AddGroupsSetViaGpo As Boolean = False
    Public Shared ViewUsers As Boolean = True
    Public Shared ViewUsersSetViaGpo As Boolean = False
    Public Shared ViewContacts As Boolean = True
    Public Shared ViewContactsSetViaGpo As Boolean = False
    Public Shared ViewGroups As Boolean = True
    Public Shared ViewGroupsSetViaGpo As Boolean = False

    ''' <summary>
    ''' Unlike the options above, these default to False, so nothing is denied until other code sets
    ''' them.
    ''' </summary>
    Public Shared DenyAddMembers As Boolean = False
    Public Shared DenyRemoveMembers As Boolean = False
    Public Shared DenyManagerViaGroup As Boolean = False

    Public Shared CurrentUsername As String = String.Empty

    Public Shared MainFormInstance As MainForm = Nothing

    Public Shared Sub ShowUpdateAvailableMessage()

        Dim Answer As DialogResult = MessageBox.Show("A new version of this program is available, would you like to download it now?", "Update Available", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Only a Yes answer opens the page; if the browser cannot be started, the user is told the
        ' address to visit by hand.
        If Answer = DialogResult.Yes Then

            Try

                Process.Start("http://downloads.example/Software/GroupMan/Info.html")

            Catch ex As Exception

                MessageBox.Show("Error launching browser: " + ex.Message + vbNewLine + "Please manually navigate to http://downloads.example/Software/GroupMan/Info.html", "Error Launching Browser", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If

    End Sub

    Friend Shared Function IsUpdateAvailable(Silent As Boolean) As Boolean

        Try

            Log.WriteDebugEntry("Checking for updates (Silent=" + Silent.ToString() + ")...")

            Dim client As Net.WebClient = New Net.WebClient()

            Dim reply As String = client.DownloadString("http://downloads.example/Software/GroupMan/LatestVersionFree.txt")

            ' returned value from check
            If String.IsNullOrEmpty(reply) Then
                ' An empty reply is treated as a failure, so it goes through the same Silent
                ' handling in the Catch as a network error.
                Throw New ApplicationException("Could not find valid version information file online - please report this error to support@vendor.example")
            End If


            Log.WriteDebugEntry("Checked for updates successfully - current version is " + My.Application.Info.Version.ToString() + " and latest version is " + reply.Trim)

            Return New Version(reply.Trim()) > My.Application.Info.Version

        Catch ex As Exception

            Log.WriteDebugEntry("Error checking for updates: " + ex.Message)

            ' A silent check swallows every error and reports no update; otherwise the original
            ' exception is rethrown with its stack intact.
            If Not Silent Then
                Throw
            Else
                Return False
            End If

        End Try


    End Function

    Friend Shared Sub ShowOptions()

        Using OptionsForm As New OptionsForm

            ' The dialog result is not acted on; closing the Using block disposes the form however
            ' it was closed.
            Select Case OptionsForm.ShowDialog()


            End Select

        End Using

    End Sub


End Class
