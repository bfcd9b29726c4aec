<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExcelImporter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExcelImporter))
        Me.ClientPanel1 = New Divelements.SandRibbon.ClientPanel
        Me.Label3 = New System.Windows.Forms.Label
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextComboBox1 = New SharpLibrary.WinControls.TextComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.AxAeEntrybox4 = New SharpLibrary.WinControls.TextComboBox
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Num1 = New SharpLibrary.WinControls.TextBoxEx
        Me.ClientPanel1.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ClientPanel1
        '
        Me.ClientPanel1.Controls.Add(Me.Num1)
        Me.ClientPanel1.Controls.Add(Me.Label3)
        Me.ClientPanel1.Controls.Add(Me.GridEX1)
        Me.ClientPanel1.Controls.Add(Me.ButtonX1)
        Me.ClientPanel1.Controls.Add(Me.Label2)
        Me.ClientPanel1.Controls.Add(Me.TextComboBox1)
        Me.ClientPanel1.Controls.Add(Me.Label5)
        Me.ClientPanel1.Controls.Add(Me.AxAeEntrybox4)
        Me.ClientPanel1.Controls.Add(Me.CheckBoxX1)
        Me.ClientPanel1.Controls.Add(Me.Label1)
        Me.ClientPanel1.Controls.Add(Me.ButtonX2)
        Me.ClientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ClientPanel1.Name = "ClientPanel1"
        Me.ClientPanel1.Size = New System.Drawing.Size(458, 548)
        Me.ClientPanel1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 185)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 18)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "List of Hosts to import"
        '
        'GridEX1
        '
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.Location = New System.Drawing.Point(13, 215)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(432, 288)
        Me.GridEX1.TabIndex = 36
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX1.Enabled = False
        Me.ButtonX1.Location = New System.Drawing.Point(358, 514)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(87, 23)
        Me.ButtonX1.TabIndex = 35
        Me.ButtonX1.Text = "Import"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(238, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 18)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Choose a Column"
        '
        'TextComboBox1
        '
        Me.TextComboBox1.CustomBorderColor = System.Drawing.SystemColors.Highlight
        Me.TextComboBox1.DisableHotTracking = True
        Me.TextComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextComboBox1.Enabled = False
        Me.TextComboBox1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.TextComboBox1.Location = New System.Drawing.Point(237, 135)
        Me.TextComboBox1.Name = "TextComboBox1"
        Me.TextComboBox1.Size = New System.Drawing.Size(190, 22)
        Me.TextComboBox1.TabIndex = 33
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(27, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 18)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Choose a Sheet"
        '
        'AxAeEntrybox4
        '
        Me.AxAeEntrybox4.CustomBorderColor = System.Drawing.SystemColors.Highlight
        Me.AxAeEntrybox4.DisableHotTracking = True
        Me.AxAeEntrybox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AxAeEntrybox4.Enabled = False
        Me.AxAeEntrybox4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.AxAeEntrybox4.Location = New System.Drawing.Point(26, 135)
        Me.AxAeEntrybox4.Name = "AxAeEntrybox4"
        Me.AxAeEntrybox4.Size = New System.Drawing.Size(190, 22)
        Me.AxAeEntrybox4.TabIndex = 31
        '
        'CheckBoxX1
        '
        Me.CheckBoxX1.Location = New System.Drawing.Point(106, 41)
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Size = New System.Drawing.Size(186, 23)
        Me.CheckBoxX1.TabIndex = 30
        Me.CheckBoxX1.Text = "Excel File Has Column Headers"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 18)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "File Location"
        '
        'ButtonX2
        '
        Me.ButtonX2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX2.Location = New System.Drawing.Point(359, 12)
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Size = New System.Drawing.Size(87, 23)
        Me.ButtonX2.TabIndex = 27
        Me.ButtonX2.Text = "Browse"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Title = "Open Excel Data File"
        '
        'Num1
        '
        Me.Num1.BorderColor = System.Drawing.SystemColors.Highlight
        Me.Num1.DrawBorder = True
        Me.Num1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num1.Location = New System.Drawing.Point(101, 13)
        Me.Num1.Name = "Num1"
        Me.Num1.Size = New System.Drawing.Size(253, 21)
        Me.Num1.TabIndex = 38
        '
        'ExcelImporter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(458, 548)
        Me.Controls.Add(Me.ClientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "ExcelImporter"
        Me.Text = "Excel Importer"
        Me.ClientPanel1.ResumeLayout(False)
        Me.ClientPanel1.PerformLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ClientPanel1 As Divelements.SandRibbon.ClientPanel
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextComboBox1 As SharpLibrary.WinControls.TextComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents AxAeEntrybox4 As SharpLibrary.WinControls.TextComboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Num1 As SharpLibrary.WinControls.TextBoxEx
End Class
