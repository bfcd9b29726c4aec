Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Public Class frmFileScan
    Public bDirty As Boolean = False 'has something happened worth refreshing the main grid about?
    Private iMaxCount As Integer = 0
    Private bWizardRefresh As Boolean = False
    Private bWizardCancel As Boolean = False
    Private bForceScan As Boolean = False
    Private iScanCount As Integer = 0
    Private iSkipCount As Integer = 0
    Private iBrokeCount As Integer = 0
    Private bAnalyzeLength As Boolean = True

    Private Sub frmTagScan_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'start the scan right away when the form is opened with auto execution
        If bAutoFireWizard Then
            Me.DoKickOff()
        End If
    End Sub

    Private Sub frmTagScan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iMaxCount = 0
        'init form
        lblProgressInfo.Visible = False
        bAnalyzeLength = My.Settings.Item("DoAnalyzeLength")
        chkAnalyzeLength.Checked = bAnalyzeLength

        'get max number of rows to scan
        Dim aRow As TenTec.Windows.iGridLib.iGRow
        For Each aRow In frmMain.iGridLibrary.Rows
            If aRow.Visible AndAlso aRow.Type = TenTec.Windows.iGridLib.iGRowType.Normal Then
                iMaxCount = iMaxCount + 1
            End If
        Next
        sbText.Text = "Ready to analyze " & iMaxCount & " tracks."
        lblScanProgress.Text = ""

        If iMaxCount = 0 Then
            MsgBox("Nothing to do", MsgBoxStyle.OkOnly, "Zero Tracks")
            Me.Close()
        End If
        lblStatus.Text = "Ready to scan"
        lblProgress.Text = ""
        sbProgress.Visible = False
    End Sub

    Private Sub cmdScan_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        lblStatus.Text = ""
        System.Windows.Forms.Application.DoEvents()
        Me.DoScan()
    End Sub

    Private Sub DoScan()
        'dim messaging temp vars
        Dim dPlayStart As DateTime = Now
        Dim iElapsed As Integer = 0
        Dim fSecsPerTrack As Single = 0
        Dim iRemaining As Integer = 0

        'begin
        cmdOK.Visible = False
        bDirty = True 'ensure the datagrid gets reloaded when form closes
        ' Activated fires whenever the form regains focus, including during DoEvents, so the flag
        ' is cleared to stop a second scan from starting.
        bAutoFireWizard = False

        Dim iCounter As Integer = 0 'init progress bar counter
        Dim iMaxCountLocal As Integer = 0 'init progress bar max
        iMaxCountLocal = iMaxCount

        'init labels
        lblStatus.Text = "Scanning..."
        sbText.Text = "Scanning " & CStr(iMaxCount) & " tracks for file tags."
        sbProgress.Visible = True

        'scan tracks for tag info
        frmMain.iGridLibrary.Visible = False 'hide iGridLib to improve performance
        System.Windows.Forms.Application.DoEvents()

        Dim iPercentComplete As Integer
        Dim iTagResult As Integer
        Dim aRow As TenTec.Windows.iGridLib.iGRow
        For Each aRow In frmMain.iGridLibrary.Rows
            iTagResult = 0
            If aRow.Visible AndAlso aRow.Type = TenTec.Windows.iGridLib.iGRowType.Normal Then
                ' The grid was hidden before the loop, so every early exit must make it visible
                ' again.
                If bWizardCancel Then
                    frmMain.iGridLibrary.Visible = True 'restore iGridLib
                    Return
                End If

                'read the track's tags; the result tells whether it was scanned, skipped or broken
                iTagResult = modTasks.TaskReadTag(aRow, bForceScan, bAnalyzeLength, False)
                ' Every track handled counts here, including skipped and broken ones.
                iScanCount = iScanCount + 1
                Select Case iTagResult
                    Case 1
                        iSkipCount = iSkipCount + 1
                    Case 2
                        iBrokeCount = iBrokeCount + 1
                End Select

                'update progress and refresh UIs
                If bWizardCancel Then
                    frmMain.iGridLibrary.Visible = True 'restore iGridLib
                    Return
                End If
                ' The percent is taken before iCounter advances, so the first track shows 0.
                iPercentComplete = CInt((iCounter / iMaxCountLocal) * 100)
                sbProgress.Value = iPercentComplete
                iCounter += 1
                'set timer so screen doesn't update for every track refresh, which is nice for small groups of tracks, but counterproductive for larger groups
                If iMaxCountLocal > 1000 AndAlso iCounter Mod 100 = 0 Then
                    bWizardRefresh = True
                ElseIf iMaxCountLocal < 1001 AndAlso iCounter Mod 25 = 0 Then
                    bWizardRefresh = True
                ElseIf iMaxCountLocal < 501 AndAlso iCounter Mod 10 = 0 Then
                    bWizardRefresh = True
                ElseIf iMaxCountLocal < 100 Then
                    bWizardRefresh = True
                End If

                ' Clicks, including Cancel, are only handled in the DoEvents below, so above 1000
                ' tracks a cancel can wait up to 100 tracks.
                If bWizardRefresh Then
                    bWizardRefresh = False
                    'update messaging
                    lblProgress.Text = "Scanning track " & iCounter & " of " & iMaxCountLocal
                    ' Broken tracks are not subtracted, so they also show under "scanned".
                    lblScanProgress.Text = CStr(iScanCount - iSkipCount) & " scanned"
                    lblScanProgress.Text &= ", " & CStr(iSkipCount) & " skipped"
                    If iBrokeCount > 0 Then
                        lblScanProgress.Text &= ", " & CStr(iBrokeCount) & " broken"
                    End If

                    'compute estimated time remaining
                    iElapsed = DateDiff(DateInterval.Second, dPlayStart, Now)
                    ' Skipped tracks lower the average, for example 30 seconds over 99 tracks
                    ' gives about 0.3 secs/track.
                    fSecsPerTrack = iElapsed / (iScanCount + 1) '+1 to avoid divide by 0
                    ' At 0.3 secs/track with 1000 tracks and 100 done, this gives 270 seconds.
                    iRemaining = fSecsPerTrack * (iMaxCount - iCounter)

                    'update time remaining into user messaging
                    If iElapsed < 5 Then
                        sbText.Text = "Calculating time remaining..."
                    Else
                        sbText.Text = "Elapsed time = " & PlayTimeFormat(iElapsed) & ", estimated remaining = " & PlayTimeFormat(iRemaining) & ". (" & Format(fSecsPerTrack, "0.0000") & " secs/track)"
                    End If

                    System.Windows.Forms.Application.DoEvents() 'too important for the app to remain responsive to use a real thread
                End If

                If bWizardCancel Then
                    frmMain.iGridLibrary.Visible = True 'restore iGridLib
                    Return
                End If
            End If
        Next
        frmMain.iGridLibrary.Visible = True 'restore iGridLib
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' Examples: 125 gives "2:05", 3725 gives "1:02:05", and zero or negative values give "0:00".
    ''' </summary>
    Private Function PlayTimeFormat(ByVal iSeconds As Long) As String
        If iSeconds < 1 Then
            Return "0:00"
        ElseIf iSeconds > 3599 Then
            'format as h:mm:ss
            Return String.Format("{0:0}", Int(iSeconds / 3600)) & _
                ":" & String.Format("{0:00}", Int((iSeconds Mod 3600) / 60)) & _
                ":" & String.Format("{0:00}", iSeconds Mod 60)
        Else
            'format as m:ss
            Return String.Format("{0:0}", Int(iSeconds / 60)) & _
                ":" & String.Format("{0:00}", iSeconds Mod 60)
        End If
    End Function

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        DoKickOff()
    End Sub

    Private Sub DoKickOff()
        bAutoFireWizard = False
        lblProgressInfo.Visible = True
        lblStatus.Text = ""
        ' Options are read once here and locked, so they cannot change during a scan.
        chkForceScan.Enabled = False
        chkAnalyzeLength.Enabled = False
        bForceScan = chkForceScan.Checked
        bAnalyzeLength = chkAnalyzeLength.Checked
        frmMain.sbText.Text = "Scanning tracks..."
        System.Windows.Forms.Application.DoEvents()
        DoScan()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        bWizardCancel = True
        Me.Close()
    End Sub
End Class
