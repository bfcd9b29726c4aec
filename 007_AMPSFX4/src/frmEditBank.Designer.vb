<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditBank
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditBank))
        Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtSection0 = New System.Windows.Forms.TextBox()
        Me.txtSection1 = New System.Windows.Forms.TextBox()
        Me.txtSection2 = New System.Windows.Forms.TextBox()
        Me.txtSection3 = New System.Windows.Forms.TextBox()
        Me.txtSection7 = New System.Windows.Forms.TextBox()
        Me.txtSection6 = New System.Windows.Forms.TextBox()
        Me.txtSection5 = New System.Windows.Forms.TextBox()
        Me.txtSection4 = New System.Windows.Forms.TextBox()
        Me.txtSection9 = New System.Windows.Forms.TextBox()
        Me.txtSection8 = New System.Windows.Forms.TextBox()
        Me.txtBank9 = New System.Windows.Forms.TextBox()
        Me.txtBank8 = New System.Windows.Forms.TextBox()
        Me.txtBank7 = New System.Windows.Forms.TextBox()
        Me.txtBank6 = New System.Windows.Forms.TextBox()
        Me.txtBank5 = New System.Windows.Forms.TextBox()
        Me.txtBank4 = New System.Windows.Forms.TextBox()
        Me.txtBank3 = New System.Windows.Forms.TextBox()
        Me.txtBank2 = New System.Windows.Forms.TextBox()
        Me.txtBank1 = New System.Windows.Forms.TextBox()
        Me.txtBank0 = New System.Windows.Forms.TextBox()
        Me.lblBank = New System.Windows.Forms.Label()
        Me.lblSection = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(230, 292)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 34)
        Me.cmdCancel.TabIndex = 21
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(149, 292)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 34)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtSection0
        '
        Me.txtSection0.Location = New System.Drawing.Point(274, 50)
        Me.txtSection0.Name = "txtSection0"
        Me.txtSection0.Size = New System.Drawing.Size(98, 22)
        Me.txtSection0.TabIndex = 10
        Me.txtSection0.Tag = "0"
        Me.txtSection0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection1
        '
        Me.txtSection1.Location = New System.Drawing.Point(274, 72)
        Me.txtSection1.Name = "txtSection1"
        Me.txtSection1.Size = New System.Drawing.Size(98, 22)
        Me.txtSection1.TabIndex = 11
        Me.txtSection1.Tag = "1"
        Me.txtSection1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection2
        '
        Me.txtSection2.Location = New System.Drawing.Point(274, 94)
        Me.txtSection2.Name = "txtSection2"
        Me.txtSection2.Size = New System.Drawing.Size(98, 22)
        Me.txtSection2.TabIndex = 12
        Me.txtSection2.Tag = "2"
        Me.txtSection2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection3
        '
        Me.txtSection3.Location = New System.Drawing.Point(274, 116)
        Me.txtSection3.Name = "txtSection3"
        Me.txtSection3.Size = New System.Drawing.Size(98, 22)
        Me.txtSection3.TabIndex = 13
        Me.txtSection3.Tag = "3"
        Me.txtSection3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection7
        '
        Me.txtSection7.Location = New System.Drawing.Point(274, 204)
        Me.txtSection7.Name = "txtSection7"
        Me.txtSection7.Size = New System.Drawing.Size(98, 22)
        Me.txtSection7.TabIndex = 17
        Me.txtSection7.Tag = "7"
        Me.txtSection7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection6
        '
        Me.txtSection6.Location = New System.Drawing.Point(274, 182)
        Me.txtSection6.Name = "txtSection6"
        Me.txtSection6.Size = New System.Drawing.Size(98, 22)
        Me.txtSection6.TabIndex = 16
        Me.txtSection6.Tag = "6"
        Me.txtSection6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection5
        '
        Me.txtSection5.Location = New System.Drawing.Point(274, 160)
        Me.txtSection5.Name = "txtSection5"
        Me.txtSection5.Size = New System.Drawing.Size(98, 22)
        Me.txtSection5.TabIndex = 15
        Me.txtSection5.Tag = "5"
        Me.txtSection5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection4
        '
        Me.txtSection4.Location = New System.Drawing.Point(274, 138)
        Me.txtSection4.Name = "txtSection4"
        Me.txtSection4.Size = New System.Drawing.Size(98, 22)
        Me.txtSection4.TabIndex = 14
        Me.txtSection4.Tag = "4"
        Me.txtSection4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection9
        '
        Me.txtSection9.Location = New System.Drawing.Point(274, 248)
        Me.txtSection9.Name = "txtSection9"
        Me.txtSection9.Size = New System.Drawing.Size(98, 22)
        Me.txtSection9.TabIndex = 19
        Me.txtSection9.Tag = "9"
        Me.txtSection9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSection8
        '
        Me.txtSection8.Location = New System.Drawing.Point(274, 226)
        Me.txtSection8.Name = "txtSection8"
        Me.txtSection8.Size = New System.Drawing.Size(98, 22)
        Me.txtSection8.TabIndex = 18
        Me.txtSection8.Tag = "8"
        Me.txtSection8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank9
        '
        Me.txtBank9.Location = New System.Drawing.Point(82, 248)
        Me.txtBank9.Name = "txtBank9"
        Me.txtBank9.Size = New System.Drawing.Size(98, 22)
        Me.txtBank9.TabIndex = 9
        Me.txtBank9.Tag = "9"
        Me.txtBank9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank8
        '
        Me.txtBank8.Location = New System.Drawing.Point(82, 226)
        Me.txtBank8.Name = "txtBank8"
        Me.txtBank8.Size = New System.Drawing.Size(98, 22)
        Me.txtBank8.TabIndex = 8
        Me.txtBank8.Tag = "8"
        Me.txtBank8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank7
        '
        Me.txtBank7.Location = New System.Drawing.Point(82, 204)
        Me.txtBank7.Name = "txtBank7"
        Me.txtBank7.Size = New System.Drawing.Size(98, 22)
        Me.txtBank7.TabIndex = 7
        Me.txtBank7.Tag = "7"
        Me.txtBank7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank6
        '
        Me.txtBank6.Location = New System.Drawing.Point(82, 182)
        Me.txtBank6.Name = "txtBank6"
        Me.txtBank6.Size = New System.Drawing.Size(98, 22)
        Me.txtBank6.TabIndex = 6
        Me.txtBank6.Tag = "6"
        Me.txtBank6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank5
        '
        Me.txtBank5.Location = New System.Drawing.Point(82, 160)
        Me.txtBank5.Name = "txtBank5"
        Me.txtBank5.Size = New System.Drawing.Size(98, 22)
        Me.txtBank5.TabIndex = 5
        Me.txtBank5.Tag = "5"
        Me.txtBank5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank4
        '
        Me.txtBank4.Location = New System.Drawing.Point(82, 138)
        Me.txtBank4.Name = "txtBank4"
        Me.txtBank4.Size = New System.Drawing.Size(98, 22)
        Me.txtBank4.TabIndex = 4
        Me.txtBank4.Tag = "4"
        Me.txtBank4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank3
        '
        Me.txtBank3.Location = New System.Drawing.Point(82, 116)
        Me.txtBank3.Name = "txtBank3"
        Me.txtBank3.Size = New System.Drawing.Size(98, 22)
        Me.txtBank3.TabIndex = 3
        Me.txtBank3.Tag = "3"
        Me.txtBank3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank2
        '
        Me.txtBank2.Location = New System.Drawing.Point(82, 94)
        Me.txtBank2.Name = "txtBank2"
        Me.txtBank2.Size = New System.Drawing.Size(98, 22)
        Me.txtBank2.TabIndex = 2
        Me.txtBank2.Tag = "2"
        Me.txtBank2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank1
        '
        Me.txtBank1.Location = New System.Drawing.Point(82, 72)
        Me.txtBank1.Name = "txtBank1"
        Me.txtBank1.Size = New System.Drawing.Size(98, 22)
        Me.txtBank1.TabIndex = 1
        Me.txtBank1.Tag = "1"
        Me.txtBank1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBank0
        '
        Me.txtBank0.Location = New System.Drawing.Point(82, 50)
        Me.txtBank0.Name = "txtBank0"
        Me.txtBank0.Size = New System.Drawing.Size(98, 22)
        Me.txtBank0.TabIndex = 0
        Me.txtBank0.Tag = "0"
        Me.txtBank0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblBank
        '
        Me.lblBank.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBank.Location = New System.Drawing.Point(82, 22)
        Me.lblBank.Name = "lblBank"
        Me.lblBank.Size = New System.Drawing.Size(98, 25)
        Me.lblBank.TabIndex = 28
        Me.lblBank.Text = "Bank"
        Me.lblBank.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSection
        '
        Me.lblSection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSection.Location = New System.Drawing.Point(274, 22)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(98, 25)
        Me.lblSection.TabIndex = 29
        Me.lblSection.Text = "Section"
        Me.lblSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmEditBank
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 338)
        Me.Controls.Add(Me.lblSection)
        Me.Controls.Add(Me.lblBank)
        Me.Controls.Add(Me.txtBank9)
        Me.Controls.Add(Me.txtBank8)
        Me.Controls.Add(Me.txtBank7)
        Me.Controls.Add(Me.txtBank6)
        Me.Controls.Add(Me.txtBank5)
        Me.Controls.Add(Me.txtBank4)
        Me.Controls.Add(Me.txtBank3)
        Me.Controls.Add(Me.txtBank2)
        Me.Controls.Add(Me.txtBank1)
        Me.Controls.Add(Me.txtBank0)
        Me.Controls.Add(Me.txtSection9)
        Me.Controls.Add(Me.txtSection8)
        Me.Controls.Add(Me.txtSection7)
        Me.Controls.Add(Me.txtSection6)
        Me.Controls.Add(Me.txtSection5)
        Me.Controls.Add(Me.txtSection4)
        Me.Controls.Add(Me.txtSection3)
        Me.Controls.Add(Me.txtSection2)
        Me.Controls.Add(Me.txtSection1)
        Me.Controls.Add(Me.txtSection0)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmEditBank"
        Me.Text = "Bank and Section Names"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IGrid1DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1RowTextColCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtSection0 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection7 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection6 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection9 As System.Windows.Forms.TextBox
    Friend WithEvents txtSection8 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank9 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank8 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank7 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank6 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank5 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBank0 As System.Windows.Forms.TextBox
    Friend WithEvents lblBank As System.Windows.Forms.Label
    Friend WithEvents lblSection As System.Windows.Forms.Label
End Class
