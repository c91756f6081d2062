<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm))
        Me.RemovalConfirmationChk = New System.Windows.Forms.CheckBox
        Me.CheckForUpdatesChk = New System.Windows.Forms.CheckBox
        Me.CancelBtn = New System.Windows.Forms.Button
        Me.OKBtn = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FindGroupsChk = New System.Windows.Forms.CheckBox
        Me.FindContactsChk = New System.Windows.Forms.CheckBox
        Me.FindUsersChk = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ShowGroupsChk = New System.Windows.Forms.CheckBox
        Me.ShowContactsChk = New System.Windows.Forms.CheckBox
        Me.ShowUsersChk = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RemovalConfirmationChk
        '
        Me.RemovalConfirmationChk.AutoSize = True
        Me.RemovalConfirmationChk.Enabled = False
        Me.RemovalConfirmationChk.Location = New System.Drawing.Point(15, 127)
        Me.RemovalConfirmationChk.Name = "RemovalConfirmationChk"
        Me.RemovalConfirmationChk.Size = New System.Drawing.Size(243, 17)
        Me.RemovalConfirmationChk.TabIndex = 0
        Me.RemovalConfirmationChk.Text = "Ask for confirmation before removing members"
        Me.RemovalConfirmationChk.UseVisualStyleBackColor = True
        '
        'CheckForUpdatesChk
        '
        Me.CheckForUpdatesChk.AutoSize = True
        Me.CheckForUpdatesChk.Enabled = False
        Me.CheckForUpdatesChk.Location = New System.Drawing.Point(15, 102)
        Me.CheckForUpdatesChk.Name = "CheckForUpdatesChk"
        Me.CheckForUpdatesChk.Size = New System.Drawing.Size(163, 17)
        Me.CheckForUpdatesChk.TabIndex = 1
        Me.CheckForUpdatesChk.Text = "Check for updates on launch"
        Me.CheckForUpdatesChk.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(471, 265)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OKBtn
        '
        Me.OKBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKBtn.Location = New System.Drawing.Point(390, 265)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 3
        Me.OKBtn.Text = "OK"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(534, 8)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(62, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Configure program options and preferences"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(13, 155)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(187, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "When adding new members, only find:"
        '
        'FindGroupsChk
        '
        Me.FindGroupsChk.AutoSize = True
        Me.FindGroupsChk.Checked = True
        Me.FindGroupsChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FindGroupsChk.Enabled = False
        Me.FindGroupsChk.Location = New System.Drawing.Point(339, 154)
        Me.FindGroupsChk.Name = "FindGroupsChk"
        Me.FindGroupsChk.Size = New System.Drawing.Size(60, 17)
        Me.FindGroupsChk.TabIndex = 7
        Me.FindGroupsChk.Text = "Groups"
        Me.FindGroupsChk.UseVisualStyleBackColor = True
        '
        'FindContactsChk
        '
        Me.FindContactsChk.AutoSize = True
        Me.FindContactsChk.Checked = True
        Me.FindContactsChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FindContactsChk.Enabled = False
        Me.FindContactsChk.Location = New System.Drawing.Point(265, 154)
        Me.FindContactsChk.Name = "FindContactsChk"
        Me.FindContactsChk.Size = New System.Drawing.Size(68, 17)
        Me.FindContactsChk.TabIndex = 8
        Me.FindContactsChk.Text = "Contacts"
        Me.FindContactsChk.UseVisualStyleBackColor = True
        '
        'FindUsersChk
        '
        Me.FindUsersChk.AutoSize = True
        Me.FindUsersChk.Checked = True
        Me.FindUsersChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FindUsersChk.Enabled = False
        Me.FindUsersChk.Location = New System.Drawing.Point(206, 154)
        Me.FindUsersChk.Name = "FindUsersChk"
        Me.FindUsersChk.Size = New System.Drawing.Size(53, 17)
        Me.FindUsersChk.TabIndex = 9
        Me.FindUsersChk.Text = "Users"
        Me.FindUsersChk.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(13, 217)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(551, 25)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "If you cannot modify some of these options then they have been set by your system" & _
            " administrator via group policy"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.gear_48
        Me.PictureBox1.Location = New System.Drawing.Point(12, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Location = New System.Drawing.Point(13, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(220, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "When viewing group membership, only show:"
        '
        'ShowGroupsChk
        '
        Me.ShowGroupsChk.AutoSize = True
        Me.ShowGroupsChk.Checked = True
        Me.ShowGroupsChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowGroupsChk.Enabled = False
        Me.ShowGroupsChk.Location = New System.Drawing.Point(372, 180)
        Me.ShowGroupsChk.Name = "ShowGroupsChk"
        Me.ShowGroupsChk.Size = New System.Drawing.Size(60, 17)
        Me.ShowGroupsChk.TabIndex = 13
        Me.ShowGroupsChk.Text = "Groups"
        Me.ShowGroupsChk.UseVisualStyleBackColor = True
        '
        'ShowContactsChk
        '
        Me.ShowContactsChk.AutoSize = True
        Me.ShowContactsChk.Checked = True
        Me.ShowContactsChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowContactsChk.Enabled = False
        Me.ShowContactsChk.Location = New System.Drawing.Point(298, 180)
        Me.ShowContactsChk.Name = "ShowContactsChk"
        Me.ShowContactsChk.Size = New System.Drawing.Size(68, 17)
        Me.ShowContactsChk.TabIndex = 14
        Me.ShowContactsChk.Text = "Contacts"
        Me.ShowContactsChk.UseVisualStyleBackColor = True
        '
        'ShowUsersChk
        '
        Me.ShowUsersChk.AutoSize = True
        Me.ShowUsersChk.Checked = True
        Me.ShowUsersChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowUsersChk.Enabled = False
        Me.ShowUsersChk.Location = New System.Drawing.Point(239, 180)
        Me.ShowUsersChk.Name = "ShowUsersChk"
        Me.ShowUsersChk.Size = New System.Drawing.Size(53, 17)
        Me.ShowUsersChk.TabIndex = 15
        Me.ShowUsersChk.Text = "Users"
        Me.ShowUsersChk.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.Location = New System.Drawing.Point(12, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(342, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "These settings cannot be modified in the free edition of Group Manager"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Maroon
        Me.Label6.Location = New System.Drawing.Point(12, 238)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(398, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Settings cannot be controlled via Group Policy in the free edition of Group Manag" & _
            "er"
        '
        'OptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(558, 300)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ShowUsersChk)
        Me.Controls.Add(Me.ShowContactsChk)
        Me.Controls.Add(Me.ShowGroupsChk)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.FindUsersChk)
        Me.Controls.Add(Me.FindContactsChk)
        Me.Controls.Add(Me.FindGroupsChk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.OKBtn)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.CheckForUpdatesChk)
        Me.Controls.Add(Me.RemovalConfirmationChk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RemovalConfirmationChk As System.Windows.Forms.CheckBox
    Friend WithEvents CheckForUpdatesChk As System.Windows.Forms.CheckBox
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents OKBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FindGroupsChk As System.Windows.Forms.CheckBox
    Friend WithEvents FindContactsChk As System.Windows.Forms.CheckBox
    Friend WithEvents FindUsersChk As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ShowGroupsChk As System.Windows.Forms.CheckBox
    Friend WithEvents ShowContactsChk As System.Windows.Forms.CheckBox
    Friend WithEvents ShowUsersChk As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
