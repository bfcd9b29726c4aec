''' <summary>
''' Lets the user choose an audio device and a channel mode. On load, the device combo box is filled
''' by asking fAudio.AxABAX1 for descriptions at indices 0, 1, 2 and so on. The caller's myDevice is
''' preselected, and the radio button matching myAudioMode is checked. Each mode picture box checks
''' its paired radio button when clicked.
''' </summary>
Public Class frmCustAudio

    ''' <summary>
    ''' Index of the device to preselect; set it before the form loads. If it is past the end of the
    ''' list, index 0 is used.
    ''' </summary>
    Public myDevice As Integer = 0

    Private Sub pbMono_Click(sender As Object, e As System.EventArgs) Handles pbMono.Click
        rbMono.Checked = True
    End Sub

    Private Sub pbStereo_Click(sender As Object, e As System.EventArgs) Handles pbStereo.Click
        rbStereo.Checked = True
    End Sub

    Private Sub pbMonoL_Click(sender As Object, e As System.EventArgs) Handles pbMonoL.Click
        rbMonoL.Checked = True
    End Sub

    Private Sub pbMonoR_Click(sender As Object, e As System.EventArgs) Handles pbMonoR.Click
        rbMonoR.Checked = True
    End Sub

    Private Sub GetDeviceList()
        cmbAudioDevice.Items.Clear()

        Dim index As Integer = 0
        Dim s As String = fAudio.AxABAX1.GetDeviceDescription(index)
        ' Descriptions are read until a blank one comes back, so the devices are taken as a
        ' gapless run from 0.
        Do While s <> ""
            ' The index prefix keeps each entry's list position equal to its device index. For
            ' example, entry 2 is "2 - " followed by its description.
            cmbAudioDevice.Items.Add(index & " - " & s)
            index += 1
            s = fAudio.AxABAX1.GetDeviceDescription(index)
        Loop

        ' With no devices, the user is warned and the form is closed.
        If cmbAudioDevice.Items.Count < 1 Then
            MsgBox("Error getting audio device list", vbOKOnly, "Error")
            Me.Close()
            Exit Sub
        End If

        If cmbAudioDevice.Items.Count > myDevice Then
            cmbAudioDevice.SelectedIndex = myDevice
        Else
            cmbAudioDevice.SelectedIndex = 0
        End If
    End Sub

    Private Sub frmAudio_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        GetDeviceList()

        pbMono.BackgroundImage = ImageList1.Images(0)
        pbStereo.BackgroundImage = ImageList1.Images(1)
        pbMonoL.BackgroundImage = ImageList1.Images(2)
        pbMonoR.BackgroundImage = ImageList1.Images(3)

        ' If myAudioMode matches no case, no radio button is checked.
        Select Case myAudioMode
            Case modCommon.AudioMode.Mono
                rbMono.Checked = True
            Case modCommon.AudioMode.Stereo
                rbStereo.Checked = True
            Case modCommon.AudioMode.MonoSplitLeft
                rbMonoL.Checked = True
            Case modCommon.AudioMode.MonoSplitRight
                rbMonoR.Checked = True
        End Select

        txtMono.Text = "Input signal is merged." & vbCrLf & "LEFT and RIGHT channel output."
        txtStereo.Text = "Input signal is not processed." & vbCrLf & "Output is identical to input."
        txtMonoL.Text = "Input signal is merged." & vbCrLf & "LEFT channel output."
        txtMonoR.Text = "Input signal is merged." & vbCrLf & "RIGHT channel output."

    End Sub
End Class
