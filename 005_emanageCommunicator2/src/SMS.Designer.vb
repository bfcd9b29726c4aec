<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMS))
        Me.ClientPanel1 = New Divelements.SandRibbon.ClientPanel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSend = New DevComponents.DotNetBar.ButtonX
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.AxAeEntrybox4 = New SharpLibrary.WinControls.TextComboBox
        Me.Num1 = New SharpLibrary.WinControls.TextBoxEx
        Me.Num3 = New SharpLibrary.WinControls.TextBoxEx
        Me.AxAeEntryBox3 = New SharpLibrary.WinControls.TextBoxEx
        Me.Num2 = New SharpLibrary.WinControls.TextBoxEx
        Me.ClientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ClientPanel1
        '
        Me.ClientPanel1.Controls.Add(Me.Label6)
        Me.ClientPanel1.Controls.Add(Me.Label7)
        Me.ClientPanel1.Controls.Add(Me.btnSend)
        Me.ClientPanel1.Controls.Add(Me.Label5)
        Me.ClientPanel1.Controls.Add(Me.Label4)
        Me.ClientPanel1.Controls.Add(Me.Label3)
        Me.ClientPanel1.Controls.Add(Me.Label2)
        Me.ClientPanel1.Controls.Add(Me.Label1)
        Me.ClientPanel1.Controls.Add(Me.AxAeEntrybox4)
        Me.ClientPanel1.Controls.Add(Me.Num1)
        Me.ClientPanel1.Controls.Add(Me.Num3)
        Me.ClientPanel1.Controls.Add(Me.AxAeEntryBox3)
        Me.ClientPanel1.Controls.Add(Me.Num2)
        Me.ClientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ClientPanel1.Name = "ClientPanel1"
        Me.ClientPanel1.Size = New System.Drawing.Size(747, 406)
        Me.ClientPanel1.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(191, 81)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "This tool allows you to send SMS text messages to any U.S. mobile phone with a ca" & _
            "rrier listed in the drop down box"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 236)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(190, 159)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Like this product?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "We also make e-manage Business Management Software" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Visit our " & _
            "web-site for details" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "www.vendor.example"
        '
        'btnSend
        '
        Me.btnSend.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSend.Location = New System.Drawing.Point(624, 369)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(109, 26)
        Me.btnSend.TabIndex = 5
        Me.btnSend.Text = "Send Message"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(148, 18)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Enter Cell Phone Carrier"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(221, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 18)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Enter Message Here"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(157, 18)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Enter Cell Phone Number"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(134, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 10)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "-"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(66, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 10)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "-"
        '
        'AxAeEntrybox4
        '
        Me.AxAeEntrybox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AxAeEntrybox4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.AxAeEntrybox4.Location = New System.Drawing.Point(11, 97)
        Me.AxAeEntrybox4.Name = "AxAeEntrybox4"
        Me.AxAeEntrybox4.Size = New System.Drawing.Size(190, 22)
        Me.AxAeEntrybox4.TabIndex = 3
        '
        'Num1
        '
        Me.Num1.Location = New System.Drawing.Point(11, 36)
        Me.Num1.MaxLength = 3
        Me.Num1.Name = "Num1"
        Me.Num1.Size = New System.Drawing.Size(52, 20)
        Me.Num1.TabIndex = 0
        '
        'Num3
        '
        Me.Num3.Location = New System.Drawing.Point(147, 36)
        Me.Num3.MaxLength = 4
        Me.Num3.Name = "Num3"
        Me.Num3.Size = New System.Drawing.Size(52, 20)
        Me.Num3.TabIndex = 2
        '
        'AxAeEntryBox3
        '
        Me.AxAeEntryBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxAeEntryBox3.Location = New System.Drawing.Point(220, 32)
        Me.AxAeEntryBox3.Multiline = True
        Me.AxAeEntryBox3.Name = "AxAeEntryBox3"
        Me.AxAeEntryBox3.Size = New System.Drawing.Size(513, 323)
        Me.AxAeEntryBox3.TabIndex = 4
        '
        'Num2
        '
        Me.Num2.Location = New System.Drawing.Point(79, 36)
        Me.Num2.MaxLength = 3
        Me.Num2.Name = "Num2"
        Me.Num2.Size = New System.Drawing.Size(52, 20)
        Me.Num2.TabIndex = 1
        '
        'SMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 406)
        Me.Controls.Add(Me.ClientPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SMS"
        Me.Text = "Send a SMS Message"
        Me.ClientPanel1.ResumeLayout(False)
        Me.ClientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ClientPanel1 As Divelements.SandRibbon.ClientPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSend As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AxAeEntrybox4 As SharpLibrary.WinControls.TextComboBox
    Friend WithEvents Num1 As SharpLibrary.WinControls.TextBoxEx
    Friend WithEvents Num3 As SharpLibrary.WinControls.TextBoxEx
    Friend WithEvents AxAeEntryBox3 As SharpLibrary.WinControls.TextBoxEx
    Friend WithEvents Num2 As SharpLibrary.WinControls.TextBoxEx
End Class
