<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPTools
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IPTools))
        Me.CheckBoxX5 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.CheckBoxX6 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.ListViewEx1 = New DevComponents.DotNetBar.Controls.ListViewEx
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.CheckBoxX3 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.CheckBoxX2 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.ClientPanel2 = New Divelements.SandRibbon.ClientPanel
        Me.ButtonX4 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX3 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX5 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX6 = New DevComponents.DotNetBar.ButtonX
        Me.Num1 = New SharpLibrary.WinControls.TextBoxEx
        Me.ClientPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBoxX5
        '
        Me.CheckBoxX5.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX5.Location = New System.Drawing.Point(680, 12)
        Me.CheckBoxX5.Name = "CheckBoxX5"
        Me.CheckBoxX5.Size = New System.Drawing.Size(106, 23)
        Me.CheckBoxX5.TabIndex = 21
        Me.CheckBoxX5.Tag = "http://www.dnsstuff.com/tools/lookup.ch?name="
        Me.CheckBoxX5.Text = "DNS Lookup"
        '
        'CheckBoxX6
        '
        Me.CheckBoxX6.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX6.Location = New System.Drawing.Point(570, 12)
        Me.CheckBoxX6.Name = "CheckBoxX6"
        Me.CheckBoxX6.Size = New System.Drawing.Size(100, 23)
        Me.CheckBoxX6.TabIndex = 20
        Me.CheckBoxX6.Tag = "http://www.dnsstuff.com/tools/tracert.ch?ip="
        Me.CheckBoxX6.Text = "Traceroute"
        '
        'ListViewEx1
        '
        Me.ListViewEx1.Border.Class = "ListViewBorder"
        Me.ListViewEx1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListViewEx1.Location = New System.Drawing.Point(228, 93)
        Me.ListViewEx1.Name = "ListViewEx1"
        Me.ListViewEx1.Size = New System.Drawing.Size(582, 348)
        Me.ListViewEx1.TabIndex = 19
        Me.ListViewEx1.UseCompatibleStateImageBehavior = False
        Me.ListViewEx1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "URL to Send"
        Me.ColumnHeader1.Width = 540
        '
        'CheckBoxX3
        '
        Me.CheckBoxX3.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX3.Location = New System.Drawing.Point(464, 12)
        Me.CheckBoxX3.Name = "CheckBoxX3"
        Me.CheckBoxX3.Size = New System.Drawing.Size(96, 23)
        Me.CheckBoxX3.TabIndex = 18
        Me.CheckBoxX3.Tag = "http://www.dnsstuff.com/tools/ip4r.ch?ip="
        Me.CheckBoxX3.Text = "Spam Report"
        '
        'CheckBoxX2
        '
        Me.CheckBoxX2.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX2.Location = New System.Drawing.Point(317, 12)
        Me.CheckBoxX2.Name = "CheckBoxX2"
        Me.CheckBoxX2.Size = New System.Drawing.Size(137, 23)
        Me.CheckBoxX2.TabIndex = 17
        Me.CheckBoxX2.Tag = "http://www.dnsstuff.com/tools/ptr.ch?ip="
        Me.CheckBoxX2.Text = "Reverse DNS Lookup"
        '
        'CheckBoxX1
        '
        Me.CheckBoxX1.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.CheckBoxX1.Checked = True
        Me.CheckBoxX1.Location = New System.Drawing.Point(228, 12)
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Size = New System.Drawing.Size(79, 23)
        Me.CheckBoxX1.TabIndex = 16
        Me.CheckBoxX1.Tag = "http://www.dnsstuff.com/tools/whois.ch?ip="
        Me.CheckBoxX1.Text = "IP WhoIs"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(228, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "IP / Host / Domain"
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.Location = New System.Drawing.Point(711, 55)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(75, 23)
        Me.ButtonX1.TabIndex = 22
        Me.ButtonX1.Text = "Add To List"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(18, 11)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(185, 168)
        Me.TextBox1.TabIndex = 24
        Me.TextBox1.Text = "This tool lets you perform multiple IP/Domain/DNS functions." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To use this tool a" & _
            "dd IP, Domain, or IP's to listbox"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(18, 193)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(185, 284)
        Me.TextBox2.TabIndex = 25
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        '
        'ClientPanel2
        '
        Me.ClientPanel2.Controls.Add(Me.Num1)
        Me.ClientPanel2.Controls.Add(Me.ButtonX6)
        Me.ClientPanel2.Controls.Add(Me.ButtonX5)
        Me.ClientPanel2.Controls.Add(Me.ButtonX4)
        Me.ClientPanel2.Controls.Add(Me.ButtonX3)
        Me.ClientPanel2.Controls.Add(Me.ButtonX2)
        Me.ClientPanel2.Controls.Add(Me.CheckBoxX5)
        Me.ClientPanel2.Controls.Add(Me.TextBox2)
        Me.ClientPanel2.Controls.Add(Me.CheckBoxX6)
        Me.ClientPanel2.Controls.Add(Me.CheckBoxX3)
        Me.ClientPanel2.Controls.Add(Me.ButtonX1)
        Me.ClientPanel2.Controls.Add(Me.TextBox1)
        Me.ClientPanel2.Controls.Add(Me.Label1)
        Me.ClientPanel2.Controls.Add(Me.CheckBoxX1)
        Me.ClientPanel2.Controls.Add(Me.CheckBoxX2)
        Me.ClientPanel2.Controls.Add(Me.ListViewEx1)
        Me.ClientPanel2.Location = New System.Drawing.Point(0, 0)
        Me.ClientPanel2.Name = "ClientPanel2"
        Me.ClientPanel2.Size = New System.Drawing.Size(822, 490)
        Me.ClientPanel2.TabIndex = 6
        '
        'ButtonX4
        '
        Me.ButtonX4.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX4.Location = New System.Drawing.Point(259, 455)
        Me.ButtonX4.Name = "ButtonX4"
        Me.ButtonX4.Size = New System.Drawing.Size(115, 23)
        Me.ButtonX4.TabIndex = 29
        Me.ButtonX4.Text = "Import from Excel"
        '
        'ButtonX3
        '
        Me.ButtonX3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX3.Location = New System.Drawing.Point(502, 455)
        Me.ButtonX3.Name = "ButtonX3"
        Me.ButtonX3.Size = New System.Drawing.Size(78, 23)
        Me.ButtonX3.TabIndex = 28
        Me.ButtonX3.Text = "Clear All"
        '
        'ButtonX2
        '
        Me.ButtonX2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX2.Location = New System.Drawing.Point(717, 455)
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Size = New System.Drawing.Size(87, 23)
        Me.ButtonX2.TabIndex = 26
        Me.ButtonX2.Text = "Process All"
        '
        'ButtonX5
        '
        Me.ButtonX5.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX5.Location = New System.Drawing.Point(388, 455)
        Me.ButtonX5.Name = "ButtonX5"
        Me.ButtonX5.Size = New System.Drawing.Size(101, 23)
        Me.ButtonX5.TabIndex = 30
        Me.ButtonX5.Text = "Clear Selected"
        '
        'ButtonX6
        '
        Me.ButtonX6.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX6.Location = New System.Drawing.Point(594, 455)
        Me.ButtonX6.Name = "ButtonX6"
        Me.ButtonX6.Size = New System.Drawing.Size(109, 23)
        Me.ButtonX6.TabIndex = 31
        Me.ButtonX6.Text = "Process Selected"
        '
        'Num1
        '
        Me.Num1.BorderColor = System.Drawing.SystemColors.Highlight
        Me.Num1.DrawBorder = True
        Me.Num1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num1.Location = New System.Drawing.Point(333, 56)
        Me.Num1.Name = "Num1"
        Me.Num1.Size = New System.Drawing.Size(372, 21)
        Me.Num1.TabIndex = 32
        '
        'IPTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(822, 490)
        Me.Controls.Add(Me.ClientPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IPTools"
        Me.Text = "IPTools"
        Me.ClientPanel2.ResumeLayout(False)
        Me.ClientPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckBoxX5 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX6 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ListViewEx1 As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CheckBoxX3 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX2 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CheckBoxX1 As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ClientPanel2 As Divelements.SandRibbon.ClientPanel
    Friend WithEvents ButtonX2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX4 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX3 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX6 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonX5 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Num1 As SharpLibrary.WinControls.TextBoxEx
End Class
