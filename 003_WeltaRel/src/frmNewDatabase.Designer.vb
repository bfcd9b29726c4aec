<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewDatabase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewDatabase))
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.lblLine2 = New System.Windows.Forms.Label()
        Me.lblSubTitle = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtNewName = New System.Windows.Forms.TextBox()
        Me.iGrid = New TenTec.Windows.iGridLib.iGrid()
        Me.panelTop.SuspendLayout()
        CType(Me.iGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.panelTop.Size = New System.Drawing.Size(485, 72)
        Me.panelTop.TabIndex = 39
        '
        'lblLine2
        '
        Me.lblLine2.BackColor = System.Drawing.Color.DimGray
        Me.lblLine2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLine2.Location = New System.Drawing.Point(0, 71)
        Me.lblLine2.Name = "lblLine2"
        Me.lblLine2.Size = New System.Drawing.Size(485, 1)
        Me.lblLine2.TabIndex = 12
        '
        'lblSubTitle
        '
        Me.lblSubTitle.Location = New System.Drawing.Point(45, 40)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(363, 25)
        Me.lblSubTitle.TabIndex = 1
        Me.lblSubTitle.Text = "Please provide a valid filename for your new media library"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(23, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(400, 27)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "New Database"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(396, 86)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(65, 33)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(396, 123)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 33)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtNewName
        '
        Me.txtNewName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtNewName.Location = New System.Drawing.Point(26, 91)
        Me.txtNewName.Name = "txtNewName"
        Me.txtNewName.Size = New System.Drawing.Size(352, 23)
        Me.txtNewName.TabIndex = 0
        '
        'iGrid
        '
        Me.iGrid.Appearance = TenTec.Windows.iGridLib.iGControlPaintAppearance.Office2007
        Me.iGrid.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.Flat
        Me.iGrid.FocusRect = False
        Me.iGrid.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.iGrid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGrid.Header.Height = 22
        Me.iGrid.Location = New System.Drawing.Point(26, 123)
        Me.iGrid.Name = "iGrid"
        Me.iGrid.SelRowsForeColor = System.Drawing.SystemColors.WindowText
        Me.iGrid.SelRowsForeColorNoFocus = System.Drawing.SystemColors.WindowText
        Me.iGrid.Size = New System.Drawing.Size(352, 177)
        Me.iGrid.TabIndex = 3
        Me.iGrid.TabStop = False
        Me.iGrid.TreeCol = Nothing
        Me.iGrid.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'frmNewDatabase
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(485, 312)
        Me.Controls.Add(Me.iGrid)
        Me.Controls.Add(Me.txtNewName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.panelTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(501, 348)
        Me.MinimumSize = New System.Drawing.Size(501, 348)
        Me.Name = "frmNewDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Create New Database"
        Me.panelTop.ResumeLayout(False)
        CType(Me.iGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblLine2 As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtNewName As System.Windows.Forms.TextBox
    Friend WithEvents iGrid As TenTec.Windows.iGridLib.iGrid

End Class
