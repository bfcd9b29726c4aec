''' <summary>
''' Lets the user pick an audio output device and one of four channel modes. On load, GetDeviceList
''' fills the device combo box from frmMain's AxABAX1 control and preselects myDevice. The radio
''' button matching the shared myAudioMode is then checked, and each mode's description text is set.
''' Clicking a mode picture checks its radio button.
''' </summary>
Public Class frmCustAudio

    ''' <summary>
    ''' Index of the device to preselect; it must be set before the form loads to take effect.
    ''' </summary>
    Public myDevice As Integer = 0

    ''' <summary>
    ''' Each picture click only checks the matching radio button, so the picture and the button act
    ''' as one choice.
    ''' </summary>
    Private Sub pbMono_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbMono.Click
        rbMono.Checked = True
    End Sub

    Private Sub pbStereo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbStereo.Click
        rbStereo.Checked = True
    End Sub

    Private Sub pbMonoL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbMonoL.Click
        rbMonoL.Checked = True
    End Sub

    Private Sub pbMonoR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbMonoR.Click
        rbMonoR.Checked = True
    End Sub
    Private Sub GetDeviceList()
        cmbAudioDevice.Items.Clear()
        Dim cnt As Integer = 0
        Dim devstr As String = frmMain.AxABAX1.GetDeviceDescription(cnt)
        ' Device indexes are probed upward from 0 until an empty description comes back; two
        ' devices give "0 - …" and "1 - …", then index 2 returns "".
        Do Until devstr = ""
            cmbAudioDevice.Items.Add(cnt & " - " & devstr)
            cnt += 1
            devstr = frmMain.AxABAX1.GetDeviceDescription(cnt)
        Loop
        If cmbAudioDevice.Items.Count < 1 Then
            MsgBox("Error getting audio device list", vbOKOnly, "Error")
            ' With no devices, the form closes from inside Load right after the message.
            Me.Close()
        Else
            ' A myDevice of 3 with only two items falls back to index 0.
            If cmbAudioDevice.Items.Count > myDevice Then
                cmbAudioDevice.SelectedIndex = myDevice
            Else
                cmbAudioDevice.SelectedIndex = 0
            End If
        End If

    End Sub
    Private Sub frmAudio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetDeviceList()
        pbMono.BackgroundImage = ImageList1.Images.Item(0)
        pbStereo.BackgroundImage = ImageList1.Images.Item(1)
        pbMonoL.BackgroundImage = ImageList1.Images.Item(2)
        pbMonoR.BackgroundImage = ImageList1.Images.Item(3)

        ' An unmatched mode leaves no radio button checked.
        Select Case myAudioMode
            Case AudioMode.Mono
                rbMono.Checked = True
            Case AudioMode.Stereo
                rbStereo.Checked = True
            Case AudioMode.MonoSplitLeft
                rbMonoL.Checked = True
            Case AudioMode.MonoSplitRight
                rbMonoR.Checked = True
        End Select

        txtMono.Text = "Input signal is merged." & vbNewLine & _
                        "LEFT and RIGHT channel output."
        txtStereo.Text = "Input signal is not processed." & vbNewLine & _
                        "Output is identical to input."
        txtMonoL.Text = "Input signal is merged." & vbNewLine & _
                        "LEFT channel output."
        txtMonoR.Text = "Input signal is merged." & vbNewLine & _
                        "RIGHT channel output."

    End Sub


End Class
