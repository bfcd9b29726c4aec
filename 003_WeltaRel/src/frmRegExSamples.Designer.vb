<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegExSamples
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
        Me.lvSamples = New System.Windows.Forms.ListView()
        Me.colExpression = New System.Windows.Forms.ColumnHeader()
        Me.colMatches = New System.Windows.Forms.ColumnHeader()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvSamples
        '
        Me.lvSamples.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colExpression, Me.colMatches})
        Me.lvSamples.FullRowSelect = True
        Me.lvSamples.HideSelection = False
        Me.lvSamples.Location = New System.Drawing.Point(12, 12)
        Me.lvSamples.MultiSelect = False
        Me.lvSamples.Name = "lvSamples"
        Me.lvSamples.Size = New System.Drawing.Size(460, 220)
        Me.lvSamples.TabIndex = 0
        Me.lvSamples.View = System.Windows.Forms.View.Details
        '
        'colExpression
        '
        Me.colExpression.Text = "Expression"
        Me.colExpression.Width = 150
        '
        'colMatches
        '
        Me.colMatches.Text = "Matches"
        Me.colMatches.Width = 290
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(306, 242)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 30)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(392, 242)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmRegExSamples
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 284)
        Me.Controls.Add(Me.lvSamples)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegExSamples"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Regular Expression Samples"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvSamples As System.Windows.Forms.ListView
    Friend WithEvents colExpression As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMatches As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
