<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolderScan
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFolderScan))
        Me.lblFolders = New System.Windows.Forms.Label
        Me.lblFolderInfo = New System.Windows.Forms.Label
        Me.sbProgress = New System.Windows.Forms.ProgressBar
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pbStatus = New System.Windows.Forms.PictureBox
        Me.txtSourcePath = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblFiles = New System.Windows.Forms.Label
        Me.lblFileInfo = New System.Windows.Forms.Label
        Me.chkAutoFire = New System.Windows.Forms.CheckBox
        Me.lblNewFiles = New System.Windows.Forms.Label
        Me.panelTop = New System.Windows.Forms.Panel
        Me.lblLine2 = New System.Windows.Forms.Label
        Me.lblSubTitle = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.sbText = New System.Windows.Forms.ToolStripStatusLabel
        Me.sbProgress2 = New System.Windows.Forms.ProgressBar
        CType(Me.pbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTop.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFolders
        '
        Me.lblFolders.AutoSize = True
        Me.lblFolders.Location = New System.Drawing.Point(104, 128)
        Me.lblFolders.Name = "lblFolders"
        Me.lblFolders.Size = New System.Drawing.Size(13, 13)
        Me.lblFolders.TabIndex = 4
        Me.lblFolders.Text = "0"
        '
        'lblFolderInfo
        '
        Me.lblFolderInfo.AutoSize = True
        Me.lblFolderInfo.Location = New System.Drawing.Point(43, 128)
        Me.lblFolderInfo.Name = "lblFolderInfo"
        Me.lblFolderInfo.Size = New System.Drawing.Size(46, 13)
        Me.lblFolderInfo.TabIndex = 3
        Me.lblFolderInfo.Text = "Folders:"
        '
        'sbProgress
        '
        Me.sbProgress.Location = New System.Drawing.Point(46, 152)
        Me.sbProgress.Name = "sbProgress"
        Me.sbProgress.Size = New System.Drawing.Size(403, 17)
        Me.sbProgress.TabIndex = 5
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ok.png")
        Me.ImageList1.Images.SetKeyName(1, "error.png")
        '
        'pbStatus
        '
        Me.pbStatus.Location = New System.Drawing.Point(23, 93)
        Me.pbStatus.Margin = New System.Windows.Forms.Padding(2)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(20, 18)
        Me.pbStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbStatus.TabIndex = 13
        Me.pbStatus.TabStop = False
        '
        'txtSourcePath
        '
        Me.txtSourcePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtSourcePath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystemDirectories
        Me.txtSourcePath.Location = New System.Drawing.Point(46, 92)
        Me.txtSourcePath.Margin = New System.Windows.Forms.Padding(2)
        Me.txtSourcePath.Name = "txtSourcePath"
        Me.txtSourcePath.Size = New System.Drawing.Size(403, 21)
        Me.txtSourcePath.TabIndex = 10
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(384, 117)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(65, 27)
        Me.cmdBrowse.TabIndex = 9
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(384, 241)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(65, 28)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(315, 241)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(65, 28)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "Scan"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblFiles
        '
        Me.lblFiles.AutoSize = True
        Me.lblFiles.Location = New System.Drawing.Point(104, 182)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(13, 13)
        Me.lblFiles.TabIndex = 17
        Me.lblFiles.Text = "0"
        '
        'lblFileInfo
        '
        Me.lblFileInfo.AutoSize = True
        Me.lblFileInfo.Location = New System.Drawing.Point(43, 182)
        Me.lblFileInfo.Name = "lblFileInfo"
        Me.lblFileInfo.Size = New System.Drawing.Size(32, 13)
        Me.lblFileInfo.TabIndex = 16
        Me.lblFileInfo.Text = "Files:"
        '
        'chkAutoFire
        '
        Me.chkAutoFire.AutoSize = True
        Me.chkAutoFire.Location = New System.Drawing.Point(46, 248)
        Me.chkAutoFire.Name = "chkAutoFire"
        Me.chkAutoFire.Size = New System.Drawing.Size(202, 17)
        Me.chkAutoFire.TabIndex = 18
        Me.chkAutoFire.Text = "Analyze tracks when scan completed"
        Me.chkAutoFire.UseVisualStyleBackColor = True
        '
        'lblNewFiles
        '
        Me.lblNewFiles.AutoSize = True
        Me.lblNewFiles.Location = New System.Drawing.Point(238, 182)
        Me.lblNewFiles.Name = "lblNewFiles"
        Me.lblNewFiles.Size = New System.Drawing.Size(13, 13)
        Me.lblNewFiles.TabIndex = 19
        Me.lblNewFiles.Text = "0"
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
        Me.panelTop.Size = New System.Drawing.Size(484, 72)
        Me.panelTop.TabIndex = 37
        '
        'lblLine2
        '
        Me.lblLine2.BackColor = System.Drawing.Color.DimGray
        Me.lblLine2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLine2.Location = New System.Drawing.Point(0, 71)
        Me.lblLine2.Name = "lblLine2"
        Me.lblLine2.Size = New System.Drawing.Size(484, 1)
        Me.lblLine2.TabIndex = 12
        '
        'lblSubTitle
        '
        Me.lblSubTitle.Location = New System.Drawing.Point(43, 41)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(406, 26)
        Me.lblSubTitle.TabIndex = 1
        Me.lblSubTitle.Text = "Select the folder to scan for supported media files."
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(23, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(445, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Media Scanner"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbText})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 284)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(484, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 38
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbText
        '
        Me.sbText.Name = "sbText"
        Me.sbText.Size = New System.Drawing.Size(13, 17)
        Me.sbText.Text = "0"
        '
        'sbProgress2
        '
        Me.sbProgress2.Location = New System.Drawing.Point(46, 205)
        Me.sbProgress2.Name = "sbProgress2"
        Me.sbProgress2.Size = New System.Drawing.Size(403, 17)
        Me.sbProgress2.TabIndex = 39
        '
        'frmFolderScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 306)
        Me.Controls.Add(Me.sbProgress2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.panelTop)
        Me.Controls.Add(Me.lblNewFiles)
        Me.Controls.Add(Me.chkAutoFire)
        Me.Controls.Add(Me.lblFiles)
        Me.Controls.Add(Me.lblFileInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pbStatus)
        Me.Controls.Add(Me.txtSourcePath)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.sbProgress)
        Me.Controls.Add(Me.lblFolders)
        Me.Controls.Add(Me.lblFolderInfo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(500, 344)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 344)
        Me.Name = "frmFolderScan"
        Me.RightToLeftLayout = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Media Scanner"
        CType(Me.pbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTop.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFolders As System.Windows.Forms.Label
    Friend WithEvents lblFolderInfo As System.Windows.Forms.Label
    Friend WithEvents sbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pbStatus As System.Windows.Forms.PictureBox
    Friend WithEvents txtSourcePath As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents lblFileInfo As System.Windows.Forms.Label
    Friend WithEvents chkAutoFire As System.Windows.Forms.CheckBox
    Friend WithEvents lblNewFiles As System.Windows.Forms.Label
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblLine2 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sbText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbProgress2 As System.Windows.Forms.ProgressBar
End Class
