<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRXFilters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRXFilters))
        Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btLoad = New System.Windows.Forms.ToolStripButton()
        Me.btSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btClear = New System.Windows.Forms.ToolStripButton()
        Me.btAdd = New System.Windows.Forms.ToolStripButton()
        Me.pnlBottom = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.pnlBody = New System.Windows.Forms.TableLayoutPanel()
        Me.iGrid = New TenTec.Windows.iGridLib.iGrid()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        CType(Me.iGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btLoad, Me.btSave, Me.ToolStripSeparator1, Me.btClear, Me.btAdd})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(6, 0, 1, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(536, 25)
        Me.ToolStrip1.TabIndex = 8
        '
        'btLoad
        '
        Me.btLoad.BackColor = System.Drawing.SystemColors.Control
        Me.btLoad.Image = CType(resources.GetObject("btLoad.Image"), System.Drawing.Image)
        Me.btLoad.ImageTransparentColor = System.Drawing.Color.White
        Me.btLoad.Name = "btLoad"
        Me.btLoad.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btLoad.Size = New System.Drawing.Size(59, 22)
        Me.btLoad.Text = "Load"
        '
        'btSave
        '
        Me.btSave.BackColor = System.Drawing.SystemColors.Control
        Me.btSave.Image = CType(resources.GetObject("btSave.Image"), System.Drawing.Image)
        Me.btSave.ImageTransparentColor = System.Drawing.Color.White
        Me.btSave.Name = "btSave"
        Me.btSave.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btSave.Size = New System.Drawing.Size(57, 22)
        Me.btSave.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btClear
        '
        Me.btClear.BackColor = System.Drawing.SystemColors.Control
        Me.btClear.Image = CType(resources.GetObject("btClear.Image"), System.Drawing.Image)
        Me.btClear.ImageTransparentColor = System.Drawing.Color.White
        Me.btClear.Name = "btClear"
        Me.btClear.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btClear.Size = New System.Drawing.Size(110, 22)
        Me.btClear.Text = "Remove Filters"
        '
        'btAdd
        '
        Me.btAdd.Image = CType(resources.GetObject("btAdd.Image"), System.Drawing.Image)
        Me.btAdd.ImageTransparentColor = System.Drawing.Color.White
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btAdd.Size = New System.Drawing.Size(84, 22)
        Me.btAdd.Text = "Add Filter"
        '
        'pnlBottom
        '
        Me.pnlBottom.ColumnCount = 3
        Me.pnlBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlBottom.Controls.Add(Me.cmdOK, 1, 1)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 266)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.RowCount = 3
        Me.pnlBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlBottom.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlBottom.Size = New System.Drawing.Size(536, 65)
        Me.pnlBottom.TabIndex = 9
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(219, 14)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(98, 36)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "Close"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'pnlBody
        '
        Me.pnlBody.ColumnCount = 1
        Me.pnlBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlBody.Controls.Add(Me.iGrid, 0, 0)
        Me.pnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBody.Location = New System.Drawing.Point(0, 25)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.RowCount = 1
        Me.pnlBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlBody.Size = New System.Drawing.Size(536, 241)
        Me.pnlBody.TabIndex = 10
        '
        'iGrid
        '
        Me.iGrid.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
        Me.iGrid.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
        Me.iGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iGrid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGrid.Header.Height = 21
        Me.iGrid.Location = New System.Drawing.Point(3, 3)
        Me.iGrid.Name = "iGrid"
        Me.iGrid.RowTextCol.CellStyle = Me.IGrid1RowTextColCellStyle
        Me.iGrid.Size = New System.Drawing.Size(530, 235)
        Me.iGrid.TabIndex = 2
        Me.iGrid.TreeCol = Nothing
        Me.iGrid.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'frmRXFilters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 331)
        Me.Controls.Add(Me.pnlBody)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRXFilters"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filters"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBody.ResumeLayout(False)
        CType(Me.iGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IGrid1DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1RowTextColCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlBottom As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents pnlBody As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents iGrid As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents btAdd As System.Windows.Forms.ToolStripButton
End Class
