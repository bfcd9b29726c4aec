Imports System.IO

''' <summary>
''' The registration wizard. Step 0 greets the user in the mode the caller chose, step 1 takes the
''' registration details kept in the Register section of SYMEDOR.xml, and step 2 shows the answer
''' of the licence server, which issues the signed Registration.txt for this computer.
''' </summary>
Public Class frmRegisterWizard
    ''' <summary>
    ''' The licence has expired: the wizard renews it.
    ''' </summary>
    Public bExpired As Boolean = False
    ''' <summary>
    ''' No valid registration: the licence key is entered anew.
    ''' </summary>
    Public bReset As Boolean = False
    Private iStep As Integer = 0

    Private Sub frmRegisterWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If bExpired Then
            lblWelcome.Text = "Your license has expired." & vbCrLf & vbCrLf & "Enter your license key to renew the registration of this computer."
        ElseIf bReset Then
            lblWelcome.Text = "This computer is not registered." & vbCrLf & vbCrLf & "Enter your license key to register it."
        Else
            lblWelcome.Text = "This computer is registered to " & sValidName & "." & vbCrLf & vbCrLf & "You can update the registration details."
        End If
        txtName.Text = iniSYMEDOR.GetSetting("Register", "Name", "")
        txtEmail.Text = iniSYMEDOR.GetSetting("Register", "Email", "")
        txtEmail2.Text = iniSYMEDOR.GetSetting("Register", "Email2", "")
        If Not bReset Then txtLicense.Text = iniSYMEDOR.GetSetting("Register", "License", "")
        txtSystem.Text = New MachineID().SystemID
        ShowStep(0)
    End Sub

    Private Sub ShowStep(ByVal n As Integer)
        iStep = n
        pnlWelcome.Visible = (n = 0)
        pnlDetails.Visible = (n = 1)
        pnlFinish.Visible = (n = 2)
        btnBack.Enabled = (n = 1)
        btnCancel.Enabled = (n < 2)
        If n = 2 Then btnNext.Text = "Finish" Else btnNext.Text = "Next >"
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ShowStep(iStep - 1)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Select Case iStep
            Case 0
                ShowStep(1)
            Case 1
                If txtName.Text.Trim() = "" Or txtLicense.Text.Trim() = "" Then
                    lblError.Text = "Please enter your name and your license key."
                    Exit Sub
                End If
                lblError.Text = ""
                SaveDetails()
                lblResult.Text = RequestRegistration()
                ShowStep(2)
            Case Else
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End Select
    End Sub

    ''' <summary>
    ''' Stage 100 marks a licence key on file, as the migration of the legacy data does.
    ''' </summary>
    Private Sub SaveDetails()
        iniSYMEDOR.SaveSetting("Register", "Stage", "100")
        iniSYMEDOR.SaveSetting("Register", "License", txtLicense.Text.Trim())
        iniSYMEDOR.SaveSetting("Register", "System", txtSystem.Text)
        iniSYMEDOR.SaveSetting("Register", "Name", txtName.Text.Trim())
        iniSYMEDOR.SaveSetting("Register", "Email", txtEmail.Text.Trim())
        iniSYMEDOR.SaveSetting("Register", "Email2", txtEmail2.Text.Trim())
        iniSYMEDOR.Commit()
    End Sub

    ''' <summary>
    ''' Asks the licence server (the Register/Server setting) for the registration file of this
    ''' key and computer and saves it as Registration.txt in the data folder. Returns the text of
    ''' the last step.
    ''' </summary>
    Private Function RequestRegistration() As String
        Dim sUrl As String = iniSYMEDOR.GetSetting("Register", "Server", "http://www.somewhere.example/") & "Registration.txt" &
            "?License=" & Uri.EscapeDataString(txtLicense.Text.Trim()) & "&System=" & Uri.EscapeDataString(txtSystem.Text) &
            "&Name=" & Uri.EscapeDataString(txtName.Text.Trim()) & "&Email=" & Uri.EscapeDataString(txtEmail.Text.Trim())
        Dim ocw As New MyWebClient(sUrl, Path.Combine(appDataFolder, "Registration.txt"))
        Dim sError As String = ocw.Check()
        If sError Is Nothing AndAlso ocw.Download() Then
            Return "Your registration file has been saved." & vbCrLf & vbCrLf & "Please restart the software."
        End If
        Return "The license server did not accept the registration." & vbCrLf & vbCrLf & sError
    End Function
End Class
