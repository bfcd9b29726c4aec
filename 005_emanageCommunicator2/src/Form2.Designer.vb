<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
    Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar
    Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem
    Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem
    Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem
    Me.ButtonItem7 = New DevComponents.DotNetBar.ButtonItem
    Me.SuspendLayout()
    '
    'RibbonBar1
    '
    Me.RibbonBar1.AutoOverflowEnabled = False
    Me.RibbonBar1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.RibbonBar1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem2, Me.ButtonItem4, Me.ButtonItem7, Me.ButtonItem5})
    Me.RibbonBar1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
    Me.RibbonBar1.Location = New System.Drawing.Point(0, 0)
    Me.RibbonBar1.Name = "RibbonBar1"
    Me.RibbonBar1.Size = New System.Drawing.Size(494, 232)
    Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
    Me.RibbonBar1.TabIndex = 1
    '
    '
    '
    Me.RibbonBar1.TitleStyle.PaddingBottom = 2
    Me.RibbonBar1.TitleStyle.PaddingTop = 2
    Me.RibbonBar1.TitleStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
    Me.RibbonBar1.TitleStyle.TextShadowColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.RibbonBar1.TitleVisible = False
    '
    'ButtonItem2
    '
    Me.ButtonItem2.Image = CType(resources.GetObject("ButtonItem2.Image"), System.Drawing.Image)
    Me.ButtonItem2.ImagePaddingVertical = 20
    Me.ButtonItem2.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.ButtonItem2.Name = "ButtonItem2"
    Me.ButtonItem2.Text = "Find Phone, Adddress" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Reverse Phone"
    Me.ButtonItem2.Tooltip = "Find People Using superpages.com"
    '
    'ButtonItem4
    '
    Me.ButtonItem4.Image = CType(resources.GetObject("ButtonItem4.Image"), System.Drawing.Image)
    Me.ButtonItem4.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.ButtonItem4.Name = "ButtonItem4"
    Me.ButtonItem4.Text = "Send SMS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Message(s)"
    '
    'ButtonItem5
    '
    Me.ButtonItem5.Image = CType(resources.GetObject("ButtonItem5.Image"), System.Drawing.Image)
    Me.ButtonItem5.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.ButtonItem5.Name = "ButtonItem5"
    Me.ButtonItem5.Text = "IP WhoIs and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Reverse DNS Lookup"
    Me.ButtonItem5.Visible = False
    '
    'ButtonItem7
    '
    Me.ButtonItem7.Image = CType(resources.GetObject("ButtonItem7.Image"), System.Drawing.Image)
    Me.ButtonItem7.ImagePaddingHorizontal = 36
    Me.ButtonItem7.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.ButtonItem7.Name = "ButtonItem7"
    Me.ButtonItem7.Text = "Visit Fabrikam " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Labs' Website"
    '
    'Form2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(494, 232)
    Me.Controls.Add(Me.RibbonBar1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.Name = "Form2"
    Me.Text = "e-manage Communicator SMS Tools version 2"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
  Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents ButtonItem7 As DevComponents.DotNetBar.ButtonItem
End Class
