<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PhoneBook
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PhoneBook))
        Me.ClientPanel1 = New Divelements.SandRibbon.ClientPanel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxEx4 = New SharpLibrary.WinControls.TextBoxEx
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxEx3 = New SharpLibrary.WinControls.TextBoxEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBoxEx2 = New SharpLibrary.WinControls.TextBoxEx
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxEx1 = New SharpLibrary.WinControls.TextBoxEx
        Me.ClientPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ClientPanel1
        '
        Me.ClientPanel1.Controls.Add(Me.Label6)
        Me.ClientPanel1.Controls.Add(Me.Label4)
        Me.ClientPanel1.Controls.Add(Me.Label5)
        Me.ClientPanel1.Controls.Add(Me.TextBoxEx4)
        Me.ClientPanel1.Controls.Add(Me.GroupBox1)
        Me.ClientPanel1.Controls.Add(Me.Button2)
        Me.ClientPanel1.Controls.Add(Me.Button1)
        Me.ClientPanel1.Controls.Add(Me.Label3)
        Me.ClientPanel1.Controls.Add(Me.TextBoxEx3)
        Me.ClientPanel1.Controls.Add(Me.Label2)
        Me.ClientPanel1.Controls.Add(Me.TextBoxEx2)
        Me.ClientPanel1.Controls.Add(Me.Label1)
        Me.ClientPanel1.Controls.Add(Me.TextBoxEx1)
        Me.ClientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ClientPanel1.Name = "ClientPanel1"
        Me.ClientPanel1.Size = New System.Drawing.Size(712, 341)
        Me.ClientPanel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(113, 221)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(248, 23)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Reverse Phone Number Lookup"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(38, 261)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 18)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Phone #"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(111, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(250, 26)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Lookup a Company by Name, City and State"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxEx4
        '
        Me.TextBoxEx4.BorderColor = System.Drawing.SystemColors.Highlight
        Me.TextBoxEx4.DrawBorder = True
        Me.TextBoxEx4.Location = New System.Drawing.Point(111, 260)
        Me.TextBoxEx4.Name = "TextBoxEx4"
        Me.TextBoxEx4.Size = New System.Drawing.Size(250, 20)
        Me.TextBoxEx4.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(410, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(277, 302)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reverse Phone Number Lookup"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 164)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(254, 122)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "If you like this tool and find it useful, tell your friends that we also write a b" & _
            "usiness management software called e-manage" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Che" & _
            "ck out our web-site at http://www.vendor-site.example/"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(254, 99)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "This is a useful tool instead of dial ing 611 to get numbers of businesses." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "You can also search based on a cateory like ""Plumbing"""
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(301, 299)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 22)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Lookup"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(301, 137)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 24)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Lookup"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(26, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "State"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEx3
        '
        Me.TextBoxEx3.BorderColor = System.Drawing.SystemColors.Highlight
        Me.TextBoxEx3.DrawBorder = True
        Me.TextBoxEx3.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEx3.Location = New System.Drawing.Point(111, 114)
        Me.TextBoxEx3.MaxLength = 2
        Me.TextBoxEx3.Name = "TextBoxEx3"
        Me.TextBoxEx3.Size = New System.Drawing.Size(88, 21)
        Me.TextBoxEx3.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "City"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEx2
        '
        Me.TextBoxEx2.BorderColor = System.Drawing.SystemColors.Highlight
        Me.TextBoxEx2.DrawBorder = True
        Me.TextBoxEx2.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEx2.Location = New System.Drawing.Point(111, 89)
        Me.TextBoxEx2.Name = "TextBoxEx2"
        Me.TextBoxEx2.Size = New System.Drawing.Size(250, 21)
        Me.TextBoxEx2.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Company Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEx1
        '
        Me.TextBoxEx1.BorderColor = System.Drawing.SystemColors.Highlight
        Me.TextBoxEx1.DrawBorder = True
        Me.TextBoxEx1.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEx1.Location = New System.Drawing.Point(111, 64)
        Me.TextBoxEx1.Name = "TextBoxEx1"
        Me.TextBoxEx1.Size = New System.Drawing.Size(250, 21)
        Me.TextBoxEx1.TabIndex = 7
        '
        'PhoneBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 341)
        Me.Controls.Add(Me.ClientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PhoneBook"
        Me.Text = "e-manage Communicator and Internet Tools - Phone Search and Reverse # Search"
        Me.ClientPanel1.ResumeLayout(False)
        Me.ClientPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ClientPanel1 As Divelements.SandRibbon.ClientPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEx3 As SharpLibrary.WinControls.TextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEx2 As SharpLibrary.WinControls.TextBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEx1 As SharpLibrary.WinControls.TextBoxEx
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEx4 As SharpLibrary.WinControls.TextBoxEx
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
