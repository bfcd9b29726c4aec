<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidateFiles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidateFiles))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sbText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblValidateProgress = New System.Windows.Forms.Label()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.lblProgressInfo = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblStatusInfo = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.sbProgress = New System.Windows.Forms.ProgressBar()
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.lblLine2 = New System.Windows.Forms.Label()
        Me.lblSubTitle = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.chkAutoDel = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1.SuspendLayout()
        Me.panelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbText})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 308)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(500, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbText
        '
        Me.sbText.Name = "sbText"
        Me.sbText.Size = New System.Drawing.Size(13, 17)
        Me.sbText.Text = "0"
        '
        'lblValidateProgress
        '
        Me.lblValidateProgress.AutoSize = True
        Me.lblValidateProgress.Location = New System.Drawing.Point(43, 213)
        Me.lblValidateProgress.Name = "lblValidateProgress"
        Me.lblValidateProgress.Size = New System.Drawing.Size(108, 13)
        Me.lblValidateProgress.TabIndex = 34
        Me.lblValidateProgress.Text = "0 scanned, 0 skipped"
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(104, 129)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(13, 13)
        Me.lblProgress.TabIndex = 32
        Me.lblProgress.Text = "0"
        '
        'lblProgressInfo
        '
        Me.lblProgressInfo.AutoSize = True
        Me.lblProgressInfo.Location = New System.Drawing.Point(43, 129)
        Me.lblProgressInfo.Name = "lblProgressInfo"
        Me.lblProgressInfo.Size = New System.Drawing.Size(53, 13)
        Me.lblProgressInfo.TabIndex = 31
        Me.lblProgressInfo.Text = "Progress:"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(104, 106)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(13, 13)
        Me.lblStatus.TabIndex = 30
        Me.lblStatus.Text = "0"
        '
        'lblStatusInfo
        '
        Me.lblStatusInfo.AutoSize = True
        Me.lblStatusInfo.Location = New System.Drawing.Point(43, 106)
        Me.lblStatusInfo.Name = "lblStatusInfo"
        Me.lblStatusInfo.Size = New System.Drawing.Size(42, 13)
        Me.lblStatusInfo.TabIndex = 29
        Me.lblStatusInfo.Text = "Status:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(403, 260)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(65, 28)
        Me.cmdCancel.TabIndex = 28
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(334, 260)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(65, 28)
        Me.cmdOK.TabIndex = 27
        Me.cmdOK.Text = "Validate"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'sbProgress
        '
        Me.sbProgress.Location = New System.Drawing.Point(42, 162)
        Me.sbProgress.Name = "sbProgress"
        Me.sbProgress.Size = New System.Drawing.Size(426, 23)
        Me.sbProgress.TabIndex = 26
        '
        'panelTop
        '
        Me.panelTop.BackColor = System.Drawing.Color.White
        Me.panelTop.Controls.Add(Me.lblLine2)
        Me.panelTop.Controls.Add(Me.lblSubTitle)
        Me.panelTop.Controls.Add(Me.lblTitle)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(500, 72)
        Me.panelTop.TabIndex = 36
        '
        'lblLine2
        '
        Me.lblLine2.BackColor = System.Drawing.Color.DimGray
        Me.lblLine2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLine2.Location = New System.Drawing.Point(0, 71)
        Me.lblLine2.Name = "lblLine2"
        Me.lblLine2.Size = New System.Drawing.Size(500, 1)
        Me.lblLine2.TabIndex = 12
        '
        'lblSubTitle
        '
        Me.lblSubTitle.Location = New System.Drawing.Point(43, 41)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(425, 20)
        Me.lblSubTitle.TabIndex = 1
        Me.lblSubTitle.Text = "Verify that the tracks in the library can be accessed."
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(23, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(465, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Validate Database Tracks"
        '
        'chkAutoDel
        '
        Me.chkAutoDel.AutoSize = True
        Me.chkAutoDel.Location = New System.Drawing.Point(46, 267)
        Me.chkAutoDel.Name = "chkAutoDel"
        Me.chkAutoDel.Size = New System.Drawing.Size(188, 17)
        Me.chkAutoDel.TabIndex = 37
        Me.chkAutoDel.Text = "Remove invalid tracks from library"
        Me.chkAutoDel.UseVisualStyleBackColor = True
        '
        'frmValidateFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 330)
        Me.Controls.Add(Me.chkAutoDel)
        Me.Controls.Add(Me.panelTop)
        Me.Controls.Add(Me.lblValidateProgress)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.lblProgressInfo)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblStatusInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.sbProgress)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(516, 366)
        Me.MinimumSize = New System.Drawing.Size(516, 366)
        Me.Name = "frmValidateFiles"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Validate Tracks"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.panelTop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sbText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblValidateProgress As System.Windows.Forms.Label
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents lblProgressInfo As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblStatusInfo As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents sbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblLine2 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents chkAutoDel As CheckBox
End Class
