<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegisterWizard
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlWelcome = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblEmail2 = New System.Windows.Forms.Label()
        Me.txtEmail2 = New System.Windows.Forms.TextBox()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.txtLicense = New System.Windows.Forms.TextBox()
        Me.lblSystem = New System.Windows.Forms.Label()
        Me.txtSystem = New System.Windows.Forms.TextBox()
        Me.lblError = New System.Windows.Forms.Label()
        Me.pnlFinish = New System.Windows.Forms.Panel()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlWelcome.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        Me.pnlFinish.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlWelcome
        '
        Me.pnlWelcome.Controls.Add(Me.lblTitle)
        Me.pnlWelcome.Controls.Add(Me.lblWelcome)
        Me.pnlWelcome.Location = New System.Drawing.Point(0, 0)
        Me.pnlWelcome.Name = "pnlWelcome"
        Me.pnlWelcome.Size = New System.Drawing.Size(460, 250)
        Me.pnlWelcome.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(16, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(428, 28)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Registration Wizard"
        '
        'lblWelcome
        '
        Me.lblWelcome.Location = New System.Drawing.Point(16, 56)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(428, 180)
        Me.lblWelcome.TabIndex = 2
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.lblName)
        Me.pnlDetails.Controls.Add(Me.txtName)
        Me.pnlDetails.Controls.Add(Me.lblEmail)
        Me.pnlDetails.Controls.Add(Me.txtEmail)
        Me.pnlDetails.Controls.Add(Me.lblEmail2)
        Me.pnlDetails.Controls.Add(Me.txtEmail2)
        Me.pnlDetails.Controls.Add(Me.lblLicense)
        Me.pnlDetails.Controls.Add(Me.txtLicense)
        Me.pnlDetails.Controls.Add(Me.lblSystem)
        Me.pnlDetails.Controls.Add(Me.txtSystem)
        Me.pnlDetails.Controls.Add(Me.lblError)
        Me.pnlDetails.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(460, 250)
        Me.pnlDetails.TabIndex = 3
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(16, 27)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(120, 20)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(140, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(300, 22)
        Me.txtName.TabIndex = 5
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(16, 61)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(120, 20)
        Me.lblEmail.TabIndex = 6
        Me.lblEmail.Text = "Email:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(140, 58)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(300, 22)
        Me.txtEmail.TabIndex = 7
        '
        'lblEmail2
        '
        Me.lblEmail2.Location = New System.Drawing.Point(16, 95)
        Me.lblEmail2.Name = "lblEmail2"
        Me.lblEmail2.Size = New System.Drawing.Size(120, 20)
        Me.lblEmail2.TabIndex = 8
        Me.lblEmail2.Text = "Second email:"
        '
        'txtEmail2
        '
        Me.txtEmail2.Location = New System.Drawing.Point(140, 92)
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.Size = New System.Drawing.Size(300, 22)
        Me.txtEmail2.TabIndex = 9
        '
        'lblLicense
        '
        Me.lblLicense.Location = New System.Drawing.Point(16, 129)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(120, 20)
        Me.lblLicense.TabIndex = 10
        Me.lblLicense.Text = "License key:"
        '
        'txtLicense
        '
        Me.txtLicense.Location = New System.Drawing.Point(140, 126)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(300, 22)
        Me.txtLicense.TabIndex = 11
        '
        'lblSystem
        '
        Me.lblSystem.Location = New System.Drawing.Point(16, 163)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(120, 20)
        Me.lblSystem.TabIndex = 12
        Me.lblSystem.Text = "System code:"
        '
        'txtSystem
        '
        Me.txtSystem.ReadOnly = True
        Me.txtSystem.Location = New System.Drawing.Point(140, 160)
        Me.txtSystem.Name = "txtSystem"
        Me.txtSystem.Size = New System.Drawing.Size(300, 22)
        Me.txtSystem.TabIndex = 13
        '
        'lblError
        '
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(16, 196)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(428, 40)
        Me.lblError.TabIndex = 14
        '
        'pnlFinish
        '
        Me.pnlFinish.Controls.Add(Me.lblResult)
        Me.pnlFinish.Location = New System.Drawing.Point(0, 0)
        Me.pnlFinish.Name = "pnlFinish"
        Me.pnlFinish.Size = New System.Drawing.Size(460, 250)
        Me.pnlFinish.TabIndex = 15
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(16, 24)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(428, 210)
        Me.lblResult.TabIndex = 16
        Me.lblResult.UseMnemonic = False
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(184, 262)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(88, 26)
        Me.btnBack.TabIndex = 17
        Me.btnBack.Text = "< Back"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(276, 262)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(88, 26)
        Me.btnNext.TabIndex = 18
        Me.btnNext.Text = "Next >"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(368, 262)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 26)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "Cancel"
        '
        'frmRegisterWizard
        '
        Me.AcceptButton = Me.btnNext
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 300)
        Me.Controls.Add(Me.pnlWelcome)
        Me.Controls.Add(Me.pnlDetails)
        Me.Controls.Add(Me.pnlFinish)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegisterWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Audio Box Software Registration"
        Me.pnlWelcome.ResumeLayout(False)
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        Me.pnlFinish.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlWelcome As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail2 As System.Windows.Forms.Label
    Friend WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents txtSystem As System.Windows.Forms.TextBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents pnlFinish As System.Windows.Forms.Panel
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
