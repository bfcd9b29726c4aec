<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustAdvanced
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
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustAdvanced))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.panelAdvanced = New System.Windows.Forms.Panel()
        Me.lblLoadLibrary = New System.Windows.Forms.Label()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtLoadLibrary = New System.Windows.Forms.TextBox()
        Me.chkPromptExit = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.uTabAdvanced = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.panelAdvanced.SuspendLayout()
        CType(Me.uTabAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabAdvanced.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.panelAdvanced)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(533, 295)
        '
        'panelAdvanced
        '
        Me.panelAdvanced.BackColor = System.Drawing.Color.Transparent
        Me.panelAdvanced.Controls.Add(Me.lblLoadLibrary)
        Me.panelAdvanced.Controls.Add(Me.cmdClear)
        Me.panelAdvanced.Controls.Add(Me.btnBrowse)
        Me.panelAdvanced.Controls.Add(Me.txtLoadLibrary)
        Me.panelAdvanced.Controls.Add(Me.chkPromptExit)
        Me.panelAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.panelAdvanced.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.panelAdvanced.Name = "panelAdvanced"
        Me.panelAdvanced.Size = New System.Drawing.Size(533, 295)
        Me.panelAdvanced.TabIndex = 0
        '
        'lblLoadLibrary
        '
        Me.lblLoadLibrary.AutoSize = True
        Me.lblLoadLibrary.Location = New System.Drawing.Point(24, 59)
        Me.lblLoadLibrary.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblLoadLibrary.Name = "lblLoadLibrary"
        Me.lblLoadLibrary.Size = New System.Drawing.Size(254, 13)
        Me.lblLoadLibrary.TabIndex = 109
        Me.lblLoadLibrary.Text = "Filename of AMPS FX library to load on program start"
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(107, 99)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(75, 23)
        Me.cmdClear.TabIndex = 108
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(26, 99)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 107
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtLoadLibrary
        '
        Me.txtLoadLibrary.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtLoadLibrary.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.txtLoadLibrary.Location = New System.Drawing.Point(26, 76)
        Me.txtLoadLibrary.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtLoadLibrary.Name = "txtLoadLibrary"
        Me.txtLoadLibrary.Size = New System.Drawing.Size(294, 20)
        Me.txtLoadLibrary.TabIndex = 106
        '
        'chkPromptExit
        '
        Me.chkPromptExit.Location = New System.Drawing.Point(11, 22)
        Me.chkPromptExit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkPromptExit.Name = "chkPromptExit"
        Me.chkPromptExit.Size = New System.Drawing.Size(508, 20)
        Me.chkPromptExit.TabIndex = 6
        Me.chkPromptExit.Text = "Prompt user to confirm program exit"
        Me.chkPromptExit.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(490, 340)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(56, 31)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(430, 340)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(56, 31)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'uTabAdvanced
        '
        Appearance16.BackColor = System.Drawing.Color.Silver
        Appearance16.BackColor2 = System.Drawing.Color.White
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabAdvanced.Appearance = Appearance16
        Me.uTabAdvanced.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.uTabAdvanced.Controls.Add(Me.UltraTabPageControl1)
        Me.uTabAdvanced.Location = New System.Drawing.Point(9, 9)
        Me.uTabAdvanced.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.uTabAdvanced.Name = "uTabAdvanced"
        Me.uTabAdvanced.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.uTabAdvanced.Size = New System.Drawing.Size(537, 318)
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Me.uTabAdvanced.TabHeaderAreaAppearance = Appearance15
        Me.uTabAdvanced.TabIndex = 16
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "General"
        Me.uTabAdvanced.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.uTabAdvanced.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabAdvanced.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabAdvanced.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(533, 295)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(532, 302)
        '
        'frmCustAdvanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(555, 376)
        Me.Controls.Add(Me.uTabAdvanced)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCustAdvanced"
        Me.RightToLeftLayout = True
        Me.Text = "Advanced"
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.panelAdvanced.ResumeLayout(False)
        Me.panelAdvanced.PerformLayout()
        CType(Me.uTabAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabAdvanced.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents uTabAdvanced As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents panelAdvanced As System.Windows.Forms.Panel
    Friend WithEvents chkPromptExit As System.Windows.Forms.CheckBox
    Friend WithEvents lblLoadLibrary As System.Windows.Forms.Label
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtLoadLibrary As System.Windows.Forms.TextBox
End Class
