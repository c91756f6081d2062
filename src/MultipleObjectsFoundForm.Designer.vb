<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultipleObjectsFoundForm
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MultipleObjectsFoundForm))
      Me.CancelBtn = New System.Windows.Forms.Button
      Me.OKBtn = New System.Windows.Forms.Button
      Me.ResultsDGV = New System.Windows.Forms.DataGridView
      Me.Label1 = New System.Windows.Forms.Label
      Me.IconCol = New System.Windows.Forms.DataGridViewImageColumn
      Me.NameCol = New System.Windows.Forms.DataGridViewTextBoxColumn
      Me.DisplayNameCol = New System.Windows.Forms.DataGridViewTextBoxColumn
      Me.DisabledCol = New System.Windows.Forms.DataGridViewTextBoxColumn
      Me.DescriptionCol = New System.Windows.Forms.DataGridViewTextBoxColumn
      CType(Me.ResultsDGV, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'CancelBtn
      '
      Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.CancelBtn.Location = New System.Drawing.Point(546, 279)
      Me.CancelBtn.Name = "CancelBtn"
      Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
      Me.CancelBtn.TabIndex = 0
      Me.CancelBtn.Text = "Cancel"
      Me.CancelBtn.UseVisualStyleBackColor = True
      '
      'OKBtn
      '
      Me.OKBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.OKBtn.Location = New System.Drawing.Point(465, 279)
      Me.OKBtn.Name = "OKBtn"
      Me.OKBtn.Size = New System.Drawing.Size(75, 23)
      Me.OKBtn.TabIndex = 1
      Me.OKBtn.Text = "OK"
      Me.OKBtn.UseVisualStyleBackColor = True
      '
      'ResultsDGV
      '
      Me.ResultsDGV.AllowUserToAddRows = False
      Me.ResultsDGV.AllowUserToDeleteRows = False
      Me.ResultsDGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.ResultsDGV.BackgroundColor = System.Drawing.Color.White
      Me.ResultsDGV.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
      Me.ResultsDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.ResultsDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IconCol, Me.NameCol, Me.DisplayNameCol, Me.DisabledCol, Me.DescriptionCol})
      Me.ResultsDGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
      Me.ResultsDGV.GridColor = System.Drawing.Color.White
      Me.ResultsDGV.Location = New System.Drawing.Point(12, 45)
      Me.ResultsDGV.MultiSelect = False
      Me.ResultsDGV.Name = "ResultsDGV"
      Me.ResultsDGV.ReadOnly = True
      Me.ResultsDGV.RowHeadersVisible = False
      Me.ResultsDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
      Me.ResultsDGV.Size = New System.Drawing.Size(609, 219)
      Me.ResultsDGV.TabIndex = 2
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(9, 19)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(494, 13)
      Me.Label1.TabIndex = 3
      Me.Label1.Text = "Multiple objects with the specified name were found, please select the correct ob" & _
          "ject from the list below:"
      '
      'IconCol
      '
      Me.IconCol.Frozen = True
      Me.IconCol.HeaderText = ""
      Me.IconCol.Name = "IconCol"
      Me.IconCol.ReadOnly = True
      Me.IconCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
      Me.IconCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
      Me.IconCol.Width = 22
      '
      'NameCol
      '
      Me.NameCol.HeaderText = "Name"
      Me.NameCol.Name = "NameCol"
      Me.NameCol.ReadOnly = True
      Me.NameCol.Width = 155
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
      Me.DisabledCol.Width = 65
      '
      'DescriptionCol
      '
      Me.DescriptionCol.HeaderText = "Description"
      Me.DescriptionCol.Name = "DescriptionCol"
      Me.DescriptionCol.ReadOnly = True
      Me.DescriptionCol.Width = 260
      '
      'MultipleObjectsFoundForm
      '
      Me.AcceptButton = Me.OKBtn
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.CancelButton = Me.CancelBtn
      Me.ClientSize = New System.Drawing.Size(633, 314)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.ResultsDGV)
      Me.Controls.Add(Me.OKBtn)
      Me.Controls.Add(Me.CancelBtn)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "MultipleObjectsFoundForm"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Multiple Objects Found"
      CType(Me.ResultsDGV, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents CancelBtn As System.Windows.Forms.Button
   Friend WithEvents OKBtn As System.Windows.Forms.Button
   Friend WithEvents ResultsDGV As System.Windows.Forms.DataGridView
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents IconCol As System.Windows.Forms.DataGridViewImageColumn
   Friend WithEvents NameCol As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DisplayNameCol As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DisabledCol As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents DescriptionCol As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
