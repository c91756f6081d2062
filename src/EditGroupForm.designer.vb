<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditGroupForm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditGroupForm))
        Me.GroupNameLbl = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.MembersDGV = New System.Windows.Forms.DataGridView
        Me.ImageCol = New System.Windows.Forms.DataGridViewImageColumn
        Me.IsPrimaryGroupCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DistinguishedNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DisplayNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DisabledCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CloseBtn = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusLbl = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgBar = New System.Windows.Forms.ToolStripProgressBar
        Me.ExportBtn = New System.Windows.Forms.Button
        Me.RemoveBtn = New System.Windows.Forms.Button
        Me.AddBtn = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MemberCountLbl = New System.Windows.Forms.Label
        Me.ShowingLbl = New System.Windows.Forms.Label
        Me.EditViewLinkLbl = New System.Windows.Forms.LinkLabel
        CType(Me.MembersDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupNameLbl
        '
        Me.GroupNameLbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupNameLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupNameLbl.Location = New System.Drawing.Point(66, 12)
        Me.GroupNameLbl.Name = "GroupNameLbl"
        Me.GroupNameLbl.Size = New System.Drawing.Size(406, 47)
        Me.GroupNameLbl.TabIndex = 1
        Me.GroupNameLbl.Text = "Loading.."
        Me.GroupNameLbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 8)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'MembersDGV
        '
        Me.MembersDGV.AllowUserToAddRows = False
        Me.MembersDGV.AllowUserToDeleteRows = False
        Me.MembersDGV.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.MembersDGV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.MembersDGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MembersDGV.BackgroundColor = System.Drawing.Color.White
        Me.MembersDGV.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.MembersDGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.MembersDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ImageCol, Me.IsPrimaryGroupCol, Me.DistinguishedNameCol, Me.NameCol, Me.DisplayNameCol, Me.DisabledCol, Me.DescriptionCol})
        Me.MembersDGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.MembersDGV.Enabled = False
        Me.MembersDGV.GridColor = System.Drawing.Color.White
        Me.MembersDGV.Location = New System.Drawing.Point(12, 103)
        Me.MembersDGV.Name = "MembersDGV"
        Me.MembersDGV.ReadOnly = True
        Me.MembersDGV.RowHeadersVisible = False
        Me.MembersDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MembersDGV.Size = New System.Drawing.Size(460, 278)
        Me.MembersDGV.TabIndex = 0
        '
        'ImageCol
        '
        Me.ImageCol.Frozen = True
        Me.ImageCol.HeaderText = ""
        Me.ImageCol.Name = "ImageCol"
        Me.ImageCol.ReadOnly = True
        Me.ImageCol.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ImageCol.Width = 20
        '
        'IsPrimaryGroupCol
        '
        Me.IsPrimaryGroupCol.HeaderText = "IsPrimaryGroupCol"
        Me.IsPrimaryGroupCol.Name = "IsPrimaryGroupCol"
        Me.IsPrimaryGroupCol.ReadOnly = True
        Me.IsPrimaryGroupCol.Visible = False
        '
        'DistinguishedNameCol
        '
        Me.DistinguishedNameCol.HeaderText = "DistinguishedNameCol"
        Me.DistinguishedNameCol.Name = "DistinguishedNameCol"
        Me.DistinguishedNameCol.ReadOnly = True
        Me.DistinguishedNameCol.Visible = False
        '
        'NameCol
        '
        Me.NameCol.HeaderText = "Name"
        Me.NameCol.Name = "NameCol"
        Me.NameCol.ReadOnly = True
        Me.NameCol.Width = 140
        '
        'DisplayNameCol
        '
        Me.DisplayNameCol.HeaderText = "Display Name"
        Me.DisplayNameCol.Name = "DisplayNameCol"
        Me.DisplayNameCol.ReadOnly = True
        '
        'DisabledCol
        '
        Me.DisabledCol.HeaderText = "Disabled"
        Me.DisabledCol.Name = "DisabledCol"
        Me.DisabledCol.ReadOnly = True
        Me.DisabledCol.Width = 75
        '
        'DescriptionCol
        '
        Me.DescriptionCol.HeaderText = "Description"
        Me.DescriptionCol.Name = "DescriptionCol"
        Me.DescriptionCol.ReadOnly = True
        Me.DescriptionCol.Width = 120
        '
        'CloseBtn
        '
        Me.CloseBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseBtn.Location = New System.Drawing.Point(397, 432)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(75, 23)
        Me.CloseBtn.TabIndex = 4
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLbl, Me.ProgBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 464)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(484, 22)
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLbl
        '
        Me.StatusLbl.Name = "StatusLbl"
        Me.StatusLbl.Size = New System.Drawing.Size(147, 17)
        Me.StatusLbl.Text = "Loading group members..."
        '
        'ProgBar
        '
        Me.ProgBar.MarqueeAnimationSpeed = 40
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(180, 16)
        Me.ProgBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'ExportBtn
        '
        Me.ExportBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportBtn.Enabled = False
        Me.ExportBtn.Image = Global.GroupManager.My.Resources.Resources.document_next_16
        Me.ExportBtn.Location = New System.Drawing.Point(330, 387)
        Me.ExportBtn.Name = "ExportBtn"
        Me.ExportBtn.Size = New System.Drawing.Size(142, 26)
        Me.ExportBtn.TabIndex = 3
        Me.ExportBtn.Text = "Export Member List"
        Me.ExportBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExportBtn.UseVisualStyleBackColor = True
        '
        'RemoveBtn
        '
        Me.RemoveBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RemoveBtn.Enabled = False
        Me.RemoveBtn.Image = Global.GroupManager.My.Resources.Resources.delete_16
        Me.RemoveBtn.Location = New System.Drawing.Point(94, 387)
        Me.RemoveBtn.Name = "RemoveBtn"
        Me.RemoveBtn.Size = New System.Drawing.Size(84, 26)
        Me.RemoveBtn.TabIndex = 2
        Me.RemoveBtn.Text = "Remove"
        Me.RemoveBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RemoveBtn.UseVisualStyleBackColor = True
        '
        'AddBtn
        '
        Me.AddBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddBtn.Enabled = False
        Me.AddBtn.Image = Global.GroupManager.My.Resources.Resources.add_16
        Me.AddBtn.Location = New System.Drawing.Point(12, 387)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(76, 26)
        Me.AddBtn.TabIndex = 1
        Me.AddBtn.Text = "Add..."
        Me.AddBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.AddBtn.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.GroupManager.My.Resources.Resources.group_write_48
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'MemberCountLbl
        '
        Me.MemberCountLbl.AutoSize = True
        Me.MemberCountLbl.Location = New System.Drawing.Point(16, 83)
        Me.MemberCountLbl.Name = "MemberCountLbl"
        Me.MemberCountLbl.Size = New System.Drawing.Size(0, 13)
        Me.MemberCountLbl.TabIndex = 11
        '
        'ShowingLbl
        '
        Me.ShowingLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShowingLbl.Location = New System.Drawing.Point(223, 81)
        Me.ShowingLbl.Name = "ShowingLbl"
        Me.ShowingLbl.Size = New System.Drawing.Size(220, 17)
        Me.ShowingLbl.TabIndex = 14
        Me.ShowingLbl.Text = "Showing:  Users, Contacts and Groups"
        Me.ShowingLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditViewLinkLbl
        '
        Me.EditViewLinkLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditViewLinkLbl.AutoSize = True
        Me.EditViewLinkLbl.Location = New System.Drawing.Point(447, 83)
        Me.EditViewLinkLbl.Name = "EditViewLinkLbl"
        Me.EditViewLinkLbl.Size = New System.Drawing.Size(25, 13)
        Me.EditViewLinkLbl.TabIndex = 5
        Me.EditViewLinkLbl.TabStop = True
        Me.EditViewLinkLbl.Text = "Edit"
        '
        'EditGroupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 486)
        Me.Controls.Add(Me.ShowingLbl)
        Me.Controls.Add(Me.EditViewLinkLbl)
        Me.Controls.Add(Me.MemberCountLbl)
        Me.Controls.Add(Me.ExportBtn)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.MembersDGV)
        Me.Controls.Add(Me.RemoveBtn)
        Me.Controls.Add(Me.AddBtn)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupNameLbl)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "EditGroupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Group Members"
        CType(Me.MembersDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupNameLbl As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents AddBtn As System.Windows.Forms.Button
    Friend WithEvents RemoveBtn As System.Windows.Forms.Button
    Friend WithEvents MembersDGV As System.Windows.Forms.DataGridView
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ExportBtn As System.Windows.Forms.Button
    Friend WithEvents MemberCountLbl As System.Windows.Forms.Label
    Friend WithEvents ShowingLbl As System.Windows.Forms.Label
    Friend WithEvents EditViewLinkLbl As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageCol As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents IsPrimaryGroupCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DistinguishedNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DisplayNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DisabledCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionCol As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
