<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RemoveMembersForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RemoveMembersForm))
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.StatusLbl = New System.Windows.Forms.Label()
        Me.DetailsBtn = New System.Windows.Forms.Button()
        Me.LogListView = New System.Windows.Forms.ListView()
        Me.DetailsCol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SmallImages = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusImg = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.StatusImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.Location = New System.Drawing.Point(332, 151)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(88, 23)
        Me.CancelBtn.TabIndex = 0
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(56, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Removing specified members from group"
        '
        'ProgBar
        '
        Me.ProgBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgBar.Location = New System.Drawing.Point(12, 106)
        Me.ProgBar.MarqueeAnimationSpeed = 50
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(408, 23)
        Me.ProgBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgBar.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(412, 8)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'StatusLbl
        '
        Me.StatusLbl.AutoSize = True
        Me.StatusLbl.Location = New System.Drawing.Point(30, 79)
        Me.StatusLbl.Name = "StatusLbl"
        Me.StatusLbl.Size = New System.Drawing.Size(87, 13)
        Me.StatusLbl.TabIndex = 5
        Me.StatusLbl.Text = "Locating group..."
        '
        'DetailsBtn
        '
        Me.DetailsBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DetailsBtn.Location = New System.Drawing.Point(11, 151)
        Me.DetailsBtn.Name = "DetailsBtn"
        Me.DetailsBtn.Size = New System.Drawing.Size(89, 23)
        Me.DetailsBtn.TabIndex = 7
        Me.DetailsBtn.Text = "Show Details"
        Me.DetailsBtn.UseVisualStyleBackColor = True
        '
        'LogListView
        '
        Me.LogListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DetailsCol})
        Me.LogListView.Location = New System.Drawing.Point(11, 148)
        Me.LogListView.MultiSelect = False
        Me.LogListView.Name = "LogListView"
        Me.LogListView.Size = New System.Drawing.Size(409, 0)
        Me.LogListView.SmallImageList = Me.SmallImages
        Me.LogListView.TabIndex = 8
        Me.LogListView.UseCompatibleStateImageBehavior = False
        Me.LogListView.View = System.Windows.Forms.View.Details
        '
        'DetailsCol
        '
        Me.DetailsCol.Text = "Details"
        Me.DetailsCol.Width = 395
        '
        'SmallImages
        '
        Me.SmallImages.ImageStream = CType(resources.GetObject("SmallImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallImages.TransparentColor = System.Drawing.Color.Transparent
        Me.SmallImages.Images.SetKeyName(0, "info_16.png")
        Me.SmallImages.Images.SetKeyName(1, "hijack_16.png")
        Me.SmallImages.Images.SetKeyName(2, "close_16.png")
        '
        'StatusImg
        '
        Me.StatusImg.Image = Global.GroupManager.My.Resources.Resources.sandclock_16
        Me.StatusImg.Location = New System.Drawing.Point(11, 77)
        Me.StatusImg.Name = "StatusImg"
        Me.StatusImg.Size = New System.Drawing.Size(16, 16)
        Me.StatusImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.StatusImg.TabIndex = 6
        Me.StatusImg.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.GroupManager.My.Resources.Resources.delete_48
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'RemoveMembersForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 186)
        Me.Controls.Add(Me.LogListView)
        Me.Controls.Add(Me.DetailsBtn)
        Me.Controls.Add(Me.StatusImg)
        Me.Controls.Add(Me.StatusLbl)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.CancelBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RemoveMembersForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Removing Group Members"
        CType(Me.StatusImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusLbl As System.Windows.Forms.Label
    Friend WithEvents StatusImg As System.Windows.Forms.PictureBox
    Friend WithEvents DetailsBtn As System.Windows.Forms.Button
    Friend WithEvents LogListView As System.Windows.Forms.ListView
    Friend WithEvents SmallImages As System.Windows.Forms.ImageList
    Friend WithEvents DetailsCol As System.Windows.Forms.ColumnHeader
End Class
