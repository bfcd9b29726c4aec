<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFI_mp3
    Inherits frmFI_any

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdRemoveV1 = New System.Windows.Forms.Button()
        Me.cmdRemoveV2 = New System.Windows.Forms.Button()
        Me.cmdRemoveApe = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdRemoveV1
        '
        Me.cmdRemoveV1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveV1.Location = New System.Drawing.Point(12, 352)
        Me.cmdRemoveV1.Name = "cmdRemoveV1"
        Me.cmdRemoveV1.Size = New System.Drawing.Size(100, 30)
        Me.cmdRemoveV1.TabIndex = 2
        Me.cmdRemoveV1.Text = "Remove id3v1"
        Me.cmdRemoveV1.UseVisualStyleBackColor = True
        '
        'cmdRemoveV2
        '
        Me.cmdRemoveV2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveV2.Location = New System.Drawing.Point(118, 352)
        Me.cmdRemoveV2.Name = "cmdRemoveV2"
        Me.cmdRemoveV2.Size = New System.Drawing.Size(100, 30)
        Me.cmdRemoveV2.TabIndex = 3
        Me.cmdRemoveV2.Text = "Remove id3v2"
        Me.cmdRemoveV2.UseVisualStyleBackColor = True
        '
        'cmdRemoveApe
        '
        Me.cmdRemoveApe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveApe.Location = New System.Drawing.Point(224, 352)
        Me.cmdRemoveApe.Name = "cmdRemoveApe"
        Me.cmdRemoveApe.Size = New System.Drawing.Size(100, 30)
        Me.cmdRemoveApe.TabIndex = 4
        Me.cmdRemoveApe.Text = "Remove APE"
        Me.cmdRemoveApe.UseVisualStyleBackColor = True
        '
        'frmFI_mp3
        '
        Me.Controls.Add(Me.cmdRemoveV1)
        Me.Controls.Add(Me.cmdRemoveV2)
        Me.Controls.Add(Me.cmdRemoveApe)
        Me.Name = "frmFI_mp3"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdRemoveV1 As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveV2 As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveApe As System.Windows.Forms.Button
End Class
