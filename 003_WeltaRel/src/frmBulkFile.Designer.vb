<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulkFile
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
        Me.lblTracks = New System.Windows.Forms.Label()
        Me.grpTags = New System.Windows.Forms.GroupBox()
        Me.cmbField = New System.Windows.Forms.ComboBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.grpFiles = New System.Windows.Forms.GroupBox()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdFiles = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.grpTags.SuspendLayout()
        Me.grpFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTracks
        '
        Me.lblTracks.Location = New System.Drawing.Point(12, 12)
        Me.lblTracks.Name = "lblTracks"
        Me.lblTracks.Size = New System.Drawing.Size(420, 20)
        Me.lblTracks.TabIndex = 0
        '
        'grpTags
        '
        Me.grpTags.Controls.Add(Me.cmbField)
        Me.grpTags.Controls.Add(Me.txtValue)
        Me.grpTags.Controls.Add(Me.cmdApply)
        Me.grpTags.Location = New System.Drawing.Point(12, 40)
        Me.grpTags.Name = "grpTags"
        Me.grpTags.Size = New System.Drawing.Size(420, 60)
        Me.grpTags.TabIndex = 1
        Me.grpTags.TabStop = False
        Me.grpTags.Text = "Add/Replace Metadata"
        '
        'cmbField
        '
        Me.cmbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField.Items.AddRange(New Object() {"Title", "Artist", "Album", "Year", "Genre", "Comments"})
        Me.cmbField.Location = New System.Drawing.Point(10, 24)
        Me.cmbField.Name = "cmbField"
        Me.cmbField.Size = New System.Drawing.Size(90, 21)
        Me.cmbField.TabIndex = 0
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(106, 24)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(210, 21)
        Me.txtValue.TabIndex = 1
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(322, 20)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(90, 28)
        Me.cmdApply.TabIndex = 2
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'grpFiles
        '
        Me.grpFiles.Controls.Add(Me.txtTarget)
        Me.grpFiles.Controls.Add(Me.cmdBrowse)
        Me.grpFiles.Controls.Add(Me.cmdFiles)
        Me.grpFiles.Location = New System.Drawing.Point(12, 108)
        Me.grpFiles.Name = "grpFiles"
        Me.grpFiles.Size = New System.Drawing.Size(420, 92)
        Me.grpFiles.TabIndex = 2
        Me.grpFiles.TabStop = False
        Me.grpFiles.Text = "Copy/Move Tracks to Folder"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(10, 24)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(306, 21)
        Me.txtTarget.TabIndex = 0
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(322, 20)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(90, 28)
        Me.cmdBrowse.TabIndex = 1
        Me.cmdBrowse.Text = "Browse..."
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'cmdFiles
        '
        Me.cmdFiles.Location = New System.Drawing.Point(322, 54)
        Me.cmdFiles.Name = "cmdFiles"
        Me.cmdFiles.Size = New System.Drawing.Size(90, 28)
        Me.cmdFiles.TabIndex = 2
        Me.cmdFiles.Text = "Copy/Move..."
        Me.cmdFiles.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(342, 210)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(90, 30)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmBulkFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(444, 252)
        Me.Controls.Add(Me.lblTracks)
        Me.Controls.Add(Me.grpTags)
        Me.Controls.Add(Me.grpFiles)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmBulkFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bulk File Operations"
        Me.grpTags.ResumeLayout(False)
        Me.grpTags.PerformLayout()
        Me.grpFiles.ResumeLayout(False)
        Me.grpFiles.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTracks As System.Windows.Forms.Label
    Friend WithEvents grpTags As System.Windows.Forms.GroupBox
    Friend WithEvents cmbField As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents grpFiles As System.Windows.Forms.GroupBox
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents cmdFiles As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
End Class
