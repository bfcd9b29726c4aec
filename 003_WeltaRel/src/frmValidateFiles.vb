' Runs a validation pass over the rows currently shown in the main library grid and reports how
' many are broken. Load counts the visible Normal rows and closes at once when there are none. The
' OK button hides the preview, suspends grid drawing and calls DoValidate, which passes each such
' row to TaskValidateRow, counts True results as broken and refreshes progress and time estimates
' at intervals. Cancel sets a flag that DoValidate checks around each row, and when chkAutoDel is
' ticked DoPurgeInvalidTracks runs after a full pass before DoValidate closes the form.
Option Strict Off
Option Explicit On

Public Class frmValidateFiles
    ''' <summary>
    ''' Public flag set to True as soon as a validation run starts, even if it is later cancelled.
    ''' </summary>
    Public bDirty As Boolean = False
    Dim m_tag As ID3Tag
    ''' <summary>
    ''' Total rows to visit; DoValidate uses it as the divisor for percentages and time estimates.
    ''' </summary>
    Dim iMaxCount As Integer = 0
    Dim bWizardRefresh As Boolean = False
    ''' <summary>
    ''' Set by Cancel; DoValidate only notices it between rows, after Application.DoEvents lets the
    ''' click be processed.
    ''' </summary>
    Dim bWizardCancel As Boolean = False
    Dim iFoundCount As Integer = 0
    Dim iSkipCount As Integer = 0
    Dim iBrokeCount As Integer = 0
    Dim bAnalyzeFormat As Boolean = False
    Dim bAnalyzeLength As Boolean = False

    Private Sub frmValidateFiles_FormClosing(sender As Object, _
                                             e As System.Windows.Forms.FormClosingEventArgs) _
                                             Handles Me.FormClosing
    End Sub

    Private Sub frmTagScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iMaxCount = 0
        lblProgressInfo.Visible = False

        ' Counts visible Normal rows only, matching the rows the scan visits.
        For Each gRow As TenTec.Windows.iGridLib.iGRow In _
            frmMain.iGridLibrary.Rows
            If gRow.Visible AndAlso gRow.Type = TenTec.Windows.iGridLib.iGRowType.Normal Then
                iMaxCount += 1
            End If
        Next

        sbText.Text = "Ready to validate " & iMaxCount & " tracks."
        lblValidateProgress.Text = ""

        ' With no rows the form closes right away; the label setup below still runs on the closing
        ' form.
        If iMaxCount = 0 Then
            MsgBox("Nothing to do", , "Zero Tracks")
            Me.Close()
        End If

        lblStatus.Text = "Ready to validate"
        lblProgress.Text = ""
        sbProgress.Visible = False
    End Sub

    Private Sub DoValidate()
        Dim lBegin As Date = Now()
        Dim lNow As Date
        Dim lElapsedSecs As Integer = 0
        Dim lRemainingSeconds As Integer = 0
        Dim fTime As Single = 0.0
        Dim iCount As Integer
        Dim iMax As Integer

        cmdOK.Visible = False
        bDirty = True

        'Prevent the preview checker timer from firing while
        'we are using the player control.
        bAutoFireWizard = False

        Dim j As Integer = 0
        iCount = 0
        iMax = 0
        Dim PercentProgress As Integer
        iMax = iMaxCount
        lNow = Now()



        lblStatus.Text = "Validating tracks..."
        sbText.Text = "Validating " & iMaxCount & " tracks."

        sbProgress.Visible = True
        Application.DoEvents()

        iBrokeCount = 0

        ' The grid stays hidden for the pass and is shown again on completion and at the cancel
        ' checks that restore it.
        frmMain.iGridLibrary.Visible = False

        For Each gRow As TenTec.Windows.iGridLib.iGRow In _
            frmMain.iGridLibrary.Rows
            If gRow.Visible Then
                If gRow.Type <> TenTec.Windows.iGridLib.iGRowType.Normal Then
                    Continue For
                End If
                If bWizardCancel Then
                    frmMain.iGridLibrary.Visible = True
                    Exit Sub
                End If
                ' TaskValidateRow returning True is what marks a row as broken in the running
                ' count.
                If TaskValidateRow(gRow) Then
                    iBrokeCount += 1
                End If

                If bWizardCancel Then Exit Sub

                ' Computed before j is incremented, so the first row reports 0%; with 200 rows,
                ' the row at j = 50 shows 25%.
                PercentProgress = j / iMax * 100
                sbProgress.Value = PercentProgress
                j = j + 1

                ' Refresh cadence depends on total size: over 1000 rows every 100th; up to 1000
                ' every 25th, and up to 500 also every 10th (j = 10 fails the second test and
                ' matches the third); under 100 every row.
                If iMax > 1000 AndAlso j Mod 100 = 0 Then
                    bWizardRefresh = True
                ElseIf iMax < 1001 AndAlso j Mod 25 = 0 Then
                    bWizardRefresh = True
                ElseIf iMax < 501 AndAlso j Mod 10 = 0 Then
                    bWizardRefresh = True
                ElseIf iMax < 100 Then
                    bWizardRefresh = True
                End If

                If bWizardRefresh Then
                    bWizardRefresh = False
                    lblProgress.Text = "Validating track " & j & " of " & iMax

                    If iBrokeCount = 1 Then
                        lblValidateProgress.Text = iBrokeCount & " broken track"
                    Else
                        lblValidateProgress.Text = iBrokeCount & " broken tracks"
                    End If

                    lElapsedSecs = DateDiff(DateInterval.Second, lBegin, Now())
                    fTime = lElapsedSecs / j
                    ' Seconds per track times tracks left: 20 s after 40 of 200 tracks gives 0.5
                    ' s/track and 80 s remaining, shown as 1:20.
                    lRemainingSeconds = (fTime * (iMaxCount - j))
                    ' Under 5 s the text is cleared, from 5 to 9 s a placeholder is shown, and
                    ' from 10 s the full elapsed and remaining times appear.
                    Select Case lElapsedSecs
                        Case Is < 5
                            sbText.Text = ""
                        Case Is < 10 'show no ETC's until after the first few rounds
                            ' Past halfway in this window the status text is left as it was.
                            If PercentProgress >= 50 Then
                            Else
                                sbText.Text = "Calculating time remaining..."
                            End If
                        Case Else
                            sbText.Text = "Elapsed time = " & PlayTimeFormat(lElapsedSecs) _
                                & ", estimated remaining = " & PlayTimeFormat(lRemainingSeconds) & ". (" & _
                                Format(fTime, "0.0000") & " secs/track)"
                    End Select
                    Application.DoEvents()
                End If
                If bWizardCancel Then
                    frmMain.iGridLibrary.Visible = True
                    Exit Sub
                End If
            End If
        Next gRow

        ' Reached only after an uncancelled pass, since every cancel check exits the method.
        If chkAutoDel.Checked Then
            DoPurgeInvalidTracks()
            MsgBox("All invalid tracks removed from library", , "Invalid tracks removed")
        End If

        frmMain.iGridLibrary.Visible = True
        Me.Close()

    End Sub
    ''' <summary>
    ''' Formats seconds as m:ss, or h:mm:ss from 3600 up; 125 gives 2:05, 3725 gives 1:02:05,
    ''' anything below 1 gives 0:00.
    ''' </summary>
    Private Function PlayTimeFormat(ByVal iSeconds As Long) As String
        If iSeconds < 1 Then
            PlayTimeFormat = "0:00"
        ElseIf iSeconds > 3599 Then
            'more than 1 hour
            PlayTimeFormat = String.Format("{0:0}", Int(iSeconds / 3600)) & ":" & _
                    String.Format("{0:00}", Int((iSeconds Mod 3600) / 60)) & ":" & _
                    String.Format("{0:00}", iSeconds Mod 60)
        Else
            'less than one hour
            PlayTimeFormat = String.Format("{0:0}", Int(iSeconds / 60)) & ":" & _
                    String.Format("{0:00}", iSeconds Mod 60)
        End If
    End Function

    ''' <summary>
    ''' Locks the auto-delete choice once the run begins and brackets DoValidate with BeginUpdate
    ''' and EndUpdate on the grid.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        chkAutoDel.Enabled = False
        lblStatus.Text = ""
        lblProgressInfo.Visible = True
        frmMain.sbText.Text = "Validating tracks..."
        If fError.Visible Then fError.Visible = False
        fAudio.DoHidePreview()
        Application.DoEvents()
        frmMain.iGridLibrary.BeginUpdate()
        Call DoValidate()
        frmMain.iGridLibrary.EndUpdate()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The flag stops a running DoValidate at its next check.
        bWizardCancel = True
        Me.Close()
    End Sub

End Class
