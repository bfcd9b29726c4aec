''' <summary>
''' Shows loading progress for tracks, estimating it from the previous load. On load it reads the
''' last load's seconds and track count from the registry, and shows the bar only when that count
''' equals iRowsToRead and the last load took over 2 seconds, so iRowsToRead must be set before the
''' form loads. A one-second timer counts elapsed seconds and updates the time label and the bar.
''' When modCommon.bLoadingDone turns true, it saves this run's seconds and count through
''' CommitResults and closes the form.
''' </summary>
Public Class frmLoading
    ''' <summary>
    ''' Seconds since the form loaded: each timer tick adds one.
    ''' </summary>
    Dim iElapsed As Integer = 0 '007.000.000 - initial
    Dim iLastLoad As Integer = 0
    Dim iLastCount As Integer = 0
    Public iRowsToRead As Integer = 0 '007.001.000 holds count of rows to read
    Private Sub frmLoading_Load(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles MyBase.Load
        Me.sbProgress.Visible = False
        Me.lblElapsed.Visible = False
        Me.lblInfo.Text = "Loading " & Format(iRowsToRead, "#,##0") & " tracks..." '007.001.000

        iLastLoad = modReg.fnGetRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                                       "SOFTWARE\SYMEDOR\WeltaRel\General", _
                                       "LastLoad", "0")
        iLastCount = modReg.fnGetRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                                       "SOFTWARE\SYMEDOR\WeltaRel\General", _
                                       "LastCount", "0") '007.001.000

        '007.001.000 - check counts now
        If iLastCount = iRowsToRead Then
            If iLastLoad > 2 Then
                'good to go
                Me.sbProgress.Visible = True
            End If
        End If


        Me.tmrLoading.Interval = 1000
        Me.tmrLoading.Enabled = True
    End Sub
    Public Sub CommitResults()
        ' The timer stops first so no further tick runs while the figures are saved.
        Me.tmrLoading.Enabled = False
        iLastLoad = iElapsed
        iLastCount = iRowsToRead
        'save
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                            "SOFTWARE\SYMEDOR\WeltaRel\General", _
                            "LastLoad", iLastLoad)
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                            "SOFTWARE\SYMEDOR\WeltaRel\General", _
                            "LastCount", iLastCount)
    End Sub
    Private Sub tmrLoading_Tick(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles tmrLoading.Tick
        If modCommon.bLoadingDone = True Then
            CommitResults()
            Me.Close()
            Exit Sub
        End If
        'raise elapsed by one
        iElapsed += 1
        Dim iPercentage As Integer = 1
        If iElapsed > 0 Then
            lblElapsed.Visible = True
        End If
        lblElapsed.Text = PlayTimeFormat(iElapsed)
        Try
            ' Example: 3 seconds against a last load of 12 gives 25. When iLastLoad is 0 the
            ' division gives infinity, CInt throws, and the value stays at 1.
            iPercentage = CInt(iElapsed / iLastLoad * 100)
        Catch ex As Exception
            'ignore here
        End Try
        ' A run that takes longer than the last one stays at 100.
        If iPercentage > 100 Then iPercentage = 100
        If iPercentage < 1 Then iPercentage = 1
        sbProgress.Value = iPercentage
        ' Lets pending messages run so the label and bar redraw during the load.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Formats seconds as m:ss or h:mm:ss: 75 gives 1:15, 3725 gives 1:02:05, and anything below 1
    ''' gives 0:00.
    ''' </summary>
    Private Function PlayTimeFormat(ByVal iSeconds As Long) As String
        If iSeconds < 1 Then Return "0:00"
        If iSeconds > 3599 Then
            Return String.Format("{0:0}", Int(iSeconds / 3600)) & ":" & _
                   String.Format("{0:00}", Int((iSeconds Mod 3600) / 60)) & ":" & _
                   String.Format("{0:00}", iSeconds Mod 60)
        Else
            Return String.Format("{0:0}", Int(iSeconds / 60)) & ":" & _
                   String.Format("{0:00}", iSeconds Mod 60)
        End If
    End Function
End Class
