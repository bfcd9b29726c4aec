<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulk3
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBulk3))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sbText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.iGridTracks = New TenTec.Windows.iGridLib.iGrid()
        Me.pnlTop2 = New System.Windows.Forms.TableLayoutPanel()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.pnlTop3 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdDetails = New System.Windows.Forms.Button()
        Me.pnlBottom1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.iGridTracks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop2.SuspendLayout()
        Me.pnlTop3.SuspendLayout()
        Me.pnlBottom1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbText})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 243)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 12, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(590, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbText
        '
        Me.sbText.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.sbText.Name = "sbText"
        Me.sbText.Size = New System.Drawing.Size(0, 17)
        Me.sbText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'iGridTracks
        '
        Me.iGridTracks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iGridTracks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGridTracks.Header.Height = 19
        Me.iGridTracks.Location = New System.Drawing.Point(0, 112)
        Me.iGridTracks.Margin = New System.Windows.Forms.Padding(2)
        Me.iGridTracks.Name = "iGridTracks"
        Me.iGridTracks.Size = New System.Drawing.Size(590, 131)
        Me.iGridTracks.TabIndex = 10
        Me.iGridTracks.TreeCol = Nothing
        Me.iGridTracks.TreeLines.Color = System.Drawing.SystemColors.WindowText
        Me.iGridTracks.Visible = False
        '
        'pnlTop2
        '
        Me.pnlTop2.ColumnCount = 3
        Me.pnlTop2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.pnlTop2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.pnlTop2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.pnlTop2.Controls.Add(Me.pbProgress, 1, 1)
        Me.pnlTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop2.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop2.Name = "pnlTop2"
        Me.pnlTop2.RowCount = 3
        Me.pnlTop2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlTop2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlTop2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlTop2.Size = New System.Drawing.Size(590, 80)
        Me.pnlTop2.TabIndex = 11
        '
        'pbProgress
        '
        Me.pbProgress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbProgress.Location = New System.Drawing.Point(121, 23)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(348, 14)
        Me.pbProgress.TabIndex = 1
        '
        'pnlTop3
        '
        Me.pnlTop3.ColumnCount = 2
        Me.pnlTop3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.pnlTop3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlTop3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlTop3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlTop3.Controls.Add(Me.cmdDetails, 1, 0)
        Me.pnlTop3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop3.Location = New System.Drawing.Point(0, 80)
        Me.pnlTop3.Name = "pnlTop3"
        Me.pnlTop3.RowCount = 1
        Me.pnlTop3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlTop3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlTop3.Size = New System.Drawing.Size(590, 32)
        Me.pnlTop3.TabIndex = 13
        '
        'cmdDetails
        '
        Me.cmdDetails.Location = New System.Drawing.Point(33, 3)
        Me.cmdDetails.Name = "cmdDetails"
        Me.cmdDetails.Size = New System.Drawing.Size(103, 29)
        Me.cmdDetails.TabIndex = 0
        Me.cmdDetails.Text = "Show Details"
        Me.cmdDetails.UseVisualStyleBackColor = True
        '
        'pnlBottom1
        '
        Me.pnlBottom1.ColumnCount = 2
        Me.pnlBottom1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.pnlBottom1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.pnlBottom1.Controls.Add(Me.cmdClose, 1, 0)
        Me.pnlBottom1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom1.Location = New System.Drawing.Point(0, 206)
        Me.pnlBottom1.Name = "pnlBottom1"
        Me.pnlBottom1.RowCount = 1
        Me.pnlBottom1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlBottom1.Size = New System.Drawing.Size(590, 37)
        Me.pnlBottom1.TabIndex = 14
        Me.pnlBottom1.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(239, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(103, 29)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmBulk3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 265)
        Me.Controls.Add(Me.pnlBottom1)
        Me.Controls.Add(Me.iGridTracks)
        Me.Controls.Add(Me.pnlTop3)
        Me.Controls.Add(Me.pnlTop2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBulk3"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Copying Files"
        Me.TopMost = True
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.iGridTracks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop2.ResumeLayout(False)
        Me.pnlTop3.ResumeLayout(False)
        Me.pnlBottom1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sbText As ToolStripStatusLabel
    Friend WithEvents iGridTracks As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents pnlTop2 As TableLayoutPanel
    Friend WithEvents pbProgress As ProgressBar
    Friend WithEvents pnlTop3 As TableLayoutPanel
    Friend WithEvents cmdDetails As Button
    Friend WithEvents pnlBottom1 As TableLayoutPanel
    Friend WithEvents cmdClose As Button
End Class
