' Runs a tag-reading pass over the main library grid, calling TaskReadTag for each visible Normal
' row inside a database transaction while showing progress, skip and broken counts, and an
' estimated time remaining. Load counts the qualifying rows into iMaxCount, which DoScan later
' uses as the progress total. DoKickOff copies the two checkboxes into bForceScan and
' bAnalyzeLength, then runs DoScan between BeginUpdate and EndUpdate on the grid. Cancel sets
' bWizardCancel, which DoScan checks between rows, and DoEvents lets that click get through while
' the loop runs.
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.DateInterval

Imports TenTec.Windows.iGridLib
Imports WeltaRel.DBStuff
Imports WeltaRel.modTasks
Imports WeltaRel.modCommon
Imports WeltaRel.frmMain

Public Class frmTrackAnalyze

    Public bDirty As Boolean = False

    Private iMaxCount As Integer = 0
    Private bWizardRefresh As Boolean = False
    Private bWizardCancel As Boolean = False

    Private bForceScan As Boolean = False
    Private iScanCount As Integer = 0
    Private iSkipCount As Integer = 0
    Private iBrokeCount As Integer = 0
    Private bAnalyzeLength As Boolean = True

    Private Sub frmTagScan_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' When bAutoFireWizard is set, the scan starts as soon as the form is activated. DoScan
        ' clears the flag, so a later activation does not start it again.
        If bAutoFireWizard = True Then
            DoKickOff()
        End If
    End Sub

    Private Sub frmTrackAnalyze_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub frmTrackAnalyze_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmTagScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iMaxCount = 0
        lblProgressInfo.Visible = False
        ' The saved setting becomes the default for the checkbox, and DoKickOff reads the checkbox
        ' back just before scanning.
        bAnalyzeLength = CBool(My.Settings.Item("DoAnalyzeLength"))
        chkAnalyzeLength.Checked = bAnalyzeLength

        ' Only visible rows of type Normal are counted, the rows that DoScan processes.
        For Each grCurrTrack As iGRow In frmMain.iGridLibrary.Rows
            ' Count pattern matching rows
            If grCurrTrack.Visible AndAlso grCurrTrack.Type = iGRowType.Normal Then
                iMaxCount += 1
            End If
        Next

        sbText.Text = "Ready to process " & String.Format("{0:n0}", iMaxCount) & " tracks."
        lblScanProgress.Text = ""

        ' With nothing to process, the form closes straight away and the user never gets a Start
        ' choice.
        If iMaxCount = 0 Then
            MsgBox("Nothing to do", MsgBoxStyle.OkOnly, "Zero Tracks")
            Close()
        End If
        lblStatus.Text = "Ready to analyze tracks"
        lblProgress.Text = ""
        sbProgress.Visible = False
    End Sub

    Private Sub cmdScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblStatus.Text = ""
        Application.DoEvents()
        DoScan()
    End Sub

    Private Sub DoScan()
        Dim grCurrTrack As iGRow
        Dim dtStart As DateTime = Now()
        Dim iElapsed As Integer = 0
        Dim iRemaining As Integer = 0
        Dim fTime As Single = 0
        Dim iResult As Integer = 0

        cmdOK.Visible = False
        bDirty = True
        bAutoFireWizard = False

        Dim iLoopCount As Integer = 0
        Dim iTotalRowCount As Integer = 0
        Dim iPercent As Integer

        ' The total comes from the count made at Load, so rows whose visibility changes afterwards
        ' still follow the rule inside the loop, but the progress figures do not.
        iTotalRowCount = iMaxCount

        lblStatus.Text = "Working..."
        sbText.Text = "Processing " & String.Format("{0:n0}", iMaxCount) & " tracks for file tags."
        sbProgress.Visible = True

        ' The grid is hidden while rows are processed, and it is shown again on every exit path in
        ' this method.
        frmMain.iGridLibrary.Visible = False
        Application.DoEvents()

        TransactionBegin()
        For Each grCurrTrack In frmMain.iGridLibrary.Rows

            iResult = 0
            If grCurrTrack.Visible AndAlso grCurrTrack.Type = iGRowType.Normal Then
                ' Process pattern matching rows
                If bWizardCancel Then
                    frmMain.iGridLibrary.Visible = True
                    Exit Sub
                End If
                iResult = TaskReadTag(grCurrTrack, bForceScan, bAnalyzeLength, False)
                iScanCount += 1
                ' Result 1 counts as a skip and result 2 as broken. Skips are subtracted from
                ' scans for the "processed" figure.
                Select Case iResult
                    Case 1
                        iSkipCount += 1
                    Case 2
                        iBrokeCount += 1
                End Select

                If bWizardCancel Then
                    frmMain.iGridLibrary.Visible = True
                    Exit Sub
                End If

                ' The percentage is taken before the increment, so the first row shows 0.
                iPercent = CInt(CDbl(iLoopCount) / CDbl(iTotalRowCount) * 100)
                sbProgress.Value = iPercent
                iLoopCount += 1
                ' How often the labels refresh depends on the total. For a total of 200 at row 10,
                ' the mod 25 test fails and the under-501 mod 10 test passes. Under 100 rows, a
                ' row that no earlier branch matches still refreshes.
                If iTotalRowCount > 1000 AndAlso iLoopCount Mod 100 = 0 Then
                    bWizardRefresh = True
                ElseIf iTotalRowCount < 1001 AndAlso iLoopCount Mod 25 = 0 Then
                    bWizardRefresh = True
                ElseIf iTotalRowCount < 501 AndAlso iLoopCount Mod 10 = 0 Then
                    bWizardRefresh = True
                ElseIf iTotalRowCount < 100 Then
                    bWizardRefresh = True
                End If
                If bWizardRefresh Then

                    bWizardRefresh = False
                    lblProgress.Text = "Processing track " & String.Format("{0:n0}", iLoopCount) & " of " & String.Format("{0:n0}", iTotalRowCount)
                    lblScanProgress.Text = CStr(iScanCount - iSkipCount) & " processed"
                    lblScanProgress.Text &= " + " & String.Format("{0:n0}", iSkipCount) & " skipped"
                    If iBrokeCount > 0 Then
                        lblScanProgress.Text &= " + " & String.Format("{0:n0}", iBrokeCount) & " broken"
                    End If

                    iElapsed = CInt(DateDiff(DateInterval.Second, dtStart, Now))
                    ' The +1 keeps the divisor above zero when every row so far was skipped. For
                    ' example, 30 s elapsed with 20 scans and 5 skips gives 30/16 = 1.875 s per
                    ' track.
                    fTime = CSng(iElapsed / (iScanCount + 1 - iSkipCount))
                    iRemaining = CInt(fTime * (iMaxCount - iLoopCount))
                    ' During the first five seconds the rate is too noisy to show, so only a
                    ' placeholder appears.
                    If iElapsed < 5 Then
                        sbText.Text = "Calculating time remaining..."
                    Else
                        sbText.Text = "Elapsed time = " & PlayTimeFormat(iElapsed) &
                            ", estimated remaining = " & PlayTimeFormat(iRemaining) &
                            ". (" & Strings.Format(fTime, "0.0000") & " secs/track)"
                    End If


                    Application.DoEvents()
                    iBufferCount += 1
                    ' After enough refreshes, the open transaction is committed and a new one
                    ' begun, so the work is split into batches.
                    If iBufferCount > 4999 Then
                        TransactionEnd()
                        TransactionBegin()
                    End If
                End If

                If bWizardCancel Then
                    Exit For
                End If

            End If
        Next

        TransactionEnd()
        frmMain.iGridLibrary.Visible = True

        Me.Close()

    End Sub

    ''' <summary>
    ''' Formats seconds as m:ss, or h:mm:ss from one hour on. For example, 125 gives "2:05" and 3725
    ''' gives "1:02:05". Int floors the Double that division yields.
    ''' </summary>
    Private Function PlayTimeFormat(ByVal iSeconds As Long) As String
        Dim sResult As String

        If iSeconds < 1 Then
            sResult = "0:00"
        ElseIf iSeconds > 3599 Then
            sResult = String.Format("{0:0}", Int(iSeconds / 3600)) & ":" & String.Format("{0:00}", Int((iSeconds Mod 3600) / 60)) & ":" & String.Format("{0:00}", iSeconds Mod 60)
        Else
            sResult = String.Format("{0:0}", Int(iSeconds / 60)) & ":" & String.Format("{0:00}", iSeconds Mod 60)
        End If

        Return sResult
    End Function


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        DoKickOff()
    End Sub

    Private Sub DoKickOff()
        If fError.Visible Then
            fError.Visible = False
        End If
        fAudio.DoHidePreview()
        lblProgressInfo.Visible = True
        lblStatus.Text = ""
        ' The options are locked once scanning starts, because their values are read only here.
        chkForceScan.Enabled = False
        chkAnalyzeLength.Enabled = False
        bForceScan = chkForceScan.Checked
        bAnalyzeLength = chkAnalyzeLength.Checked
        frmMain.sbText.Text = "Processing tracks..."
        Application.DoEvents()
        frmMain.iGridLibrary.BeginUpdate()
        DoScan()
        frmMain.iGridLibrary.EndUpdate()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        bWizardCancel = True
        Close()
    End Sub


End Class
