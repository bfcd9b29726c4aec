<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditRx))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.iGrid = New TenTec.Windows.iGridLib.iGrid
        Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbNotEqual = New System.Windows.Forms.RadioButton
        Me.rbEqual = New System.Windows.Forms.RadioButton
        Me.rbNotBlank = New System.Windows.Forms.RadioButton
        Me.rbRegEx = New System.Windows.Forms.RadioButton
        Me.rbLess = New System.Windows.Forms.RadioButton
        Me.rbGreater = New System.Windows.Forms.RadioButton
        Me.rbEquals = New System.Windows.Forms.RadioButton
        Me.rbContains = New System.Windows.Forms.RadioButton
        Me.rbBlank = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.lblRegExSamples = New System.Windows.Forms.LinkLabel
        CType(Me.iGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(214, 339)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(99, 36)
        Me.cmdOK.TabIndex = 99
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(319, 339)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(99, 36)
        Me.cmdCancel.TabIndex = 100
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'iGrid
        '
        Me.iGrid.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
        Me.iGrid.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
        Me.iGrid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGrid.Header.Height = 20
        Me.iGrid.Location = New System.Drawing.Point(19, 23)
        Me.iGrid.Name = "iGrid"
        Me.iGrid.RowTextCol.CellStyle = Me.IGrid1RowTextColCellStyle
        Me.iGrid.Size = New System.Drawing.Size(202, 286)
        Me.iGrid.TabIndex = 0
        Me.iGrid.TreeCol = Nothing
        Me.iGrid.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbNotEqual)
        Me.GroupBox1.Controls.Add(Me.rbEqual)
        Me.GroupBox1.Controls.Add(Me.rbNotBlank)
        Me.GroupBox1.Controls.Add(Me.rbRegEx)
        Me.GroupBox1.Controls.Add(Me.rbLess)
        Me.GroupBox1.Controls.Add(Me.rbGreater)
        Me.GroupBox1.Controls.Add(Me.rbEquals)
        Me.GroupBox1.Controls.Add(Me.rbContains)
        Me.GroupBox1.Controls.Add(Me.rbBlank)
        Me.GroupBox1.Location = New System.Drawing.Point(243, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(135, 286)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filter Rule"
        '
        'rbNotEqual
        '
        Me.rbNotEqual.AutoSize = True
        Me.rbNotEqual.Location = New System.Drawing.Point(12, 218)
        Me.rbNotEqual.Name = "rbNotEqual"
        Me.rbNotEqual.Size = New System.Drawing.Size(93, 17)
        Me.rbNotEqual.TabIndex = 19
        Me.rbNotEqual.Text = "is not equal to"
        Me.rbNotEqual.UseVisualStyleBackColor = True
        '
        'rbEqual
        '
        Me.rbEqual.AutoSize = True
        Me.rbEqual.Location = New System.Drawing.Point(13, 195)
        Me.rbEqual.Name = "rbEqual"
        Me.rbEqual.Size = New System.Drawing.Size(74, 17)
        Me.rbEqual.TabIndex = 17
        Me.rbEqual.Text = "is equal to"
        Me.rbEqual.UseVisualStyleBackColor = True
        '
        'rbNotBlank
        '
        Me.rbNotBlank.AutoSize = True
        Me.rbNotBlank.Location = New System.Drawing.Point(12, 49)
        Me.rbNotBlank.Name = "rbNotBlank"
        Me.rbNotBlank.Size = New System.Drawing.Size(79, 17)
        Me.rbNotBlank.TabIndex = 12
        Me.rbNotBlank.Text = "is not blank"
        Me.rbNotBlank.UseVisualStyleBackColor = True
        '
        'rbRegEx
        '
        Me.rbRegEx.AutoSize = True
        Me.rbRegEx.Location = New System.Drawing.Point(12, 254)
        Me.rbRegEx.Name = "rbRegEx"
        Me.rbRegEx.Size = New System.Drawing.Size(117, 17)
        Me.rbRegEx.TabIndex = 18
        Me.rbRegEx.Text = "Regular Expression"
        Me.rbRegEx.UseVisualStyleBackColor = True
        '
        'rbLess
        '
        Me.rbLess.AutoSize = True
        Me.rbLess.Location = New System.Drawing.Point(12, 172)
        Me.rbLess.Name = "rbLess"
        Me.rbLess.Size = New System.Drawing.Size(78, 17)
        Me.rbLess.TabIndex = 16
        Me.rbLess.Text = "is less than"
        Me.rbLess.UseVisualStyleBackColor = True
        '
        'rbGreater
        '
        Me.rbGreater.AutoSize = True
        Me.rbGreater.Location = New System.Drawing.Point(12, 149)
        Me.rbGreater.Name = "rbGreater"
        Me.rbGreater.Size = New System.Drawing.Size(96, 17)
        Me.rbGreater.TabIndex = 15
        Me.rbGreater.Text = "is greater than"
        Me.rbGreater.UseVisualStyleBackColor = True
        '
        'rbEquals
        '
        Me.rbEquals.AutoSize = True
        Me.rbEquals.Location = New System.Drawing.Point(12, 108)
        Me.rbEquals.Name = "rbEquals"
        Me.rbEquals.Size = New System.Drawing.Size(32, 17)
        Me.rbEquals.TabIndex = 14
        Me.rbEquals.Text = "is"
        Me.rbEquals.UseVisualStyleBackColor = True
        '
        'rbContains
        '
        Me.rbContains.AutoSize = True
        Me.rbContains.Location = New System.Drawing.Point(12, 85)
        Me.rbContains.Name = "rbContains"
        Me.rbContains.Size = New System.Drawing.Size(65, 17)
        Me.rbContains.TabIndex = 13
        Me.rbContains.Text = "contains"
        Me.rbContains.UseVisualStyleBackColor = True
        '
        'rbBlank
        '
        Me.rbBlank.AutoSize = True
        Me.rbBlank.Checked = True
        Me.rbBlank.Location = New System.Drawing.Point(12, 26)
        Me.rbBlank.Name = "rbBlank"
        Me.rbBlank.Size = New System.Drawing.Size(60, 17)
        Me.rbBlank.TabIndex = 11
        Me.rbBlank.TabStop = True
        Me.rbBlank.Text = "is blank"
        Me.rbBlank.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblRegExSamples)
        Me.GroupBox2.Controls.Add(Me.txtValue)
        Me.GroupBox2.Location = New System.Drawing.Point(396, 23)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(230, 286)
        Me.GroupBox2.TabIndex = 50
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Value"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(12, 25)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(212, 21)
        Me.txtValue.TabIndex = 51
        '
        'lblRegExSamples
        '
        Me.lblRegExSamples.AutoSize = True
        Me.lblRegExSamples.Location = New System.Drawing.Point(26, 235)
        Me.lblRegExSamples.Name = "lblRegExSamples"
        Me.lblRegExSamples.Size = New System.Drawing.Size(178, 13)
        Me.lblRegExSamples.TabIndex = 52
        Me.lblRegExSamples.TabStop = True
        Me.lblRegExSamples.Text = "Click for sample regular expressions"
        '
        'frmEditRx
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(632, 387)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.iGrid)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(648, 423)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(648, 423)
        Me.Name = "frmEditRx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Define Filter"
        CType(Me.iGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents iGrid As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents IGrid1DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1RowTextColCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents rbContains As System.Windows.Forms.RadioButton
    Friend WithEvents rbBlank As System.Windows.Forms.RadioButton
    Friend WithEvents rbEquals As System.Windows.Forms.RadioButton
    Friend WithEvents rbLess As System.Windows.Forms.RadioButton
    Friend WithEvents rbGreater As System.Windows.Forms.RadioButton
    Friend WithEvents rbRegEx As System.Windows.Forms.RadioButton
    Friend WithEvents rbEqual As System.Windows.Forms.RadioButton
    Friend WithEvents rbNotBlank As System.Windows.Forms.RadioButton
    Friend WithEvents rbNotEqual As System.Windows.Forms.RadioButton
    Friend WithEvents lblRegExSamples As System.Windows.Forms.LinkLabel
End Class
