<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFI_any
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvInfo = New System.Windows.Forms.ListView()
        Me.colItem = New System.Windows.Forms.ColumnHeader()
        Me.colValue = New System.Windows.Forms.ColumnHeader()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.pnlRemove = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdRemoveV1 = New System.Windows.Forms.Button()
        Me.cmdRemoveV2 = New System.Windows.Forms.Button()
        Me.cmdRemoveApe = New System.Windows.Forms.Button()
        Me.pnlRemove.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvInfo
        '
        Me.lvInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colItem, Me.colValue})
        Me.lvInfo.FullRowSelect = True
        Me.lvInfo.Location = New System.Drawing.Point(12, 12)
        Me.lvInfo.Name = "lvInfo"
        Me.lvInfo.Size = New System.Drawing.Size(440, 330)
        Me.lvInfo.TabIndex = 0
        Me.lvInfo.View = System.Windows.Forms.View.Details
        '
        'colItem
        '
        Me.colItem.Text = "Item"
        Me.colItem.Width = 120
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 300
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(372, 352)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 30)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'pnlRemove
        '
        Me.pnlRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlRemove.Controls.Add(Me.cmdRemoveV1)
        Me.pnlRemove.Controls.Add(Me.cmdRemoveV2)
        Me.pnlRemove.Controls.Add(Me.cmdRemoveApe)
        Me.pnlRemove.Location = New System.Drawing.Point(9, 349)
        Me.pnlRemove.Name = "pnlRemove"
        Me.pnlRemove.Size = New System.Drawing.Size(324, 36)
        Me.pnlRemove.TabIndex = 2
        Me.pnlRemove.Visible = False
        '
        'cmdRemoveV1
        '
        Me.cmdRemoveV1.Name = "cmdRemoveV1"
        Me.cmdRemoveV1.Size = New System.Drawing.Size(100, 30)
        Me.cmdRemoveV1.TabIndex = 0
        Me.cmdRemoveV1.Text = "Remove id3v1"
        Me.cmdRemoveV1.UseVisualStyleBackColor = True
        '
        'cmdRemoveV2
        '
        Me.cmdRemoveV2.Name = "cmdRemoveV2"
        Me.cmdRemoveV2.Size = New System.Drawing.Size(100, 30)
        Me.cmdRemoveV2.TabIndex = 1
        Me.cmdRemoveV2.Text = "Remove id3v2"
        Me.cmdRemoveV2.UseVisualStyleBackColor = True
        '
        'cmdRemoveApe
        '
        Me.cmdRemoveApe.Name = "cmdRemoveApe"
        Me.cmdRemoveApe.Size = New System.Drawing.Size(100, 30)
        Me.cmdRemoveApe.TabIndex = 2
        Me.cmdRemoveApe.Text = "Remove APE"
        Me.cmdRemoveApe.UseVisualStyleBackColor = True
        '
        'frmFI_any
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(464, 394)
        Me.Controls.Add(Me.lvInfo)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.pnlRemove)
        Me.MinimizeBox = False
        Me.Name = "frmFI_any"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File Details"
        Me.pnlRemove.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvInfo As System.Windows.Forms.ListView
    Friend WithEvents colItem As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents pnlRemove As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdRemoveV1 As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveV2 As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveApe As System.Windows.Forms.Button
End Class
