' Extends the main form with menu and label handlers, a registration check and a grid fix-up
' routine. Valid reads the registration text through fAudio.AxABAX1, parses its key=value lines
' into the shared reg collection and checks the expiry date. The default Registration property
' then serves a fixed set of keys from that collection. The bulk metadata menu may first show the
' help dialog, then hides the main form while the modal bulk form runs.
Option Strict On
Imports TenTec.Windows
Imports TenTec.Windows.iGridLib
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.IO


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Bulk Help Dialog"
    Private Sub DoShowBulkHelp()
        ' bBulkHelpBusy is checked and set before the modal dialog opens, so a request made while
        ' the flag is set returns without opening a second copy.
        If bBulkHelpBusy Then Exit Sub

        bBulkHelpBusy = True
        Dim fBulk2 As New frmBulkHelp
        fBulk2.ShowDialog()
        fBulk2.Dispose()
    End Sub
#End Region

    Private Sub uSplit1_CollapsedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uSplit1.CollapsedChanged
        ' The sidebar mode follows the splitter: True is passed when the panel is expanded.
        SetSideBarMode(Not uSplit1.Collapsed)
    End Sub

    Private Sub lblTagLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblTagLink.LinkClicked
        FocusGrid()
        DoGetDetails()
    End Sub

    Private Sub rClickLibrary_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rClickLibrary.Opening


    End Sub


#Region "Registration"


    ''' <summary>
    ''' Checks whether the local copy of the registration file is valid
    ''' </summary>
    ''' <returns>Returns nothing if registration is valid, or returns the reason as a string if the registration file is invalid. If returning nothing, non-secureonly values are stored in memory</returns>
    ''' <remarks></remarks>
    Public Function Valid() As String
        ' Any exception below, such as a duplicate key added to reg or an unparsable Expires
        ' value, ends in the generic "Error loading registration." message.
        Try
            'Make sure file exists
            If Not New FileInfo(MapPath("c:\AMPS_47\Registration.txt")).Exists Then
                Return "Could not find the Registration file."
            End If

            'Make sure there is a registration file
            If fAudio.AxABAX1.CheckSecurity() Then
                ' The properties come back as one string, and the lines are split on carriage
                ' return alone.
                Dim sc As String = fAudio.AxABAX1.RegProperties()

                ' reg is replaced before the expiry check, so it keeps the parsed values even when
                ' a later check returns a reason.
                reg = New Collection
                Dim expires As DateTime
                For Each l As String In sc.Split(ControlChars.Cr)
                    ' Comment lines starting with "#" and empty lines are skipped.
                    If Not l.StartsWith("#") And l.Length > 0 Then
                        'Why does it change the first character to a Control char?
                        If Char.IsControl(l.ToCharArray()(0)) Then
                            ' When the text uses CRLF, splitting on CR leaves each following line
                            ' starting with LF; this drops any such leading control character.
                            l = l.Substring(1)
                        End If
                        Dim i As Integer = l.IndexOf("=")
                        ' i > 0 skips lines with no "=" or an empty key. Only the first "="
                        ' splits, so "Key=a=b" stores "a=b" under "Key".
                        If i > 0 Then
                            Dim k As String = l.Substring(0, i)
                            Dim v As String = l.Substring(i + 1)
                            reg.Add(v, k)
                        End If
                    End If
                Next


                If Not reg.Contains("Expires") Then
                    Return "Could not locate Expiration Date"
                End If
                ' Escaped colons are unescaped before parsing, so "12\:30" becomes "12:30".
                ' DateTime.Parse uses the current culture.
                expires = DateTime.Parse(reg.Item("Expires").ToString.Replace("\:", ":"))


                ' The expiry is compared against local time.
                If DateTime.Now > expires Then
                    Return "License has expired."
                End If

                ' Nothing signals a valid registration.
                Return Nothing
            Else
                Return "The Registration file could not be read."
            End If
        Catch ex As Exception
            Return "Error loading registration."
        End Try
    End Function

    ''' <summary>
    ''' Non-secure values that are stored in memory when registration is valid
    ''' </summary>
    ''' <param name="Key">Memory location</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Invalid keys will return an empty string</remarks>
    Default Public ReadOnly Property Registration(ByVal Key As String) As String
        Get
            ' Before Valid has filled reg, every key gives an empty string.
            If reg Is Nothing Then Return ""

            Select Case Key
                ' Only these seven keys are exposed. Any other key, or a listed key missing from
                ' reg, falls through to the empty string.
                Case "Name", "Email", "LicenseKey", "LicenseType", "Description", "ActivationKey", "Expires"
                    If reg.Contains(Key) Then Return CStr(reg.Item(Key))
                Case Else
            End Select
            Return ""
        End Get
    End Property



#End Region

    Private Sub lblFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFilter.Click
        DoSetFilters()
    End Sub


#Region "Bulk ADD/REPLACE METADATA"
    Private Sub mnuToolsBulk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsBulk.Click
        'Show Bulk Help
        If Not My.Settings.bHideBulkHelp Then
            DoShowBulkHelp()
        End If

        Dim fBulk As New frmBulkFile

        'Set Bulk Form to Right-to-Left if applicable
        If bRTL Then
            fBulk.RightToLeft = RightToLeft.Yes
        End If

        ' The main form stays hidden for the whole modal session and is shown again only after the
        ' bulk form is disposed.
        Me.Hide()
        fBulk.ShowDialog()
        fBulk.Dispose()
        Me.Show()
    End Sub
#End Region


    Private Sub mnuHelpShowBulkHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpShowBulkHelp.Click
        DoShowBulkHelp()
    End Sub

    Private Sub DoFixTrackAuxValues()
        ' Each row's numeric forms go into AuxValue, and the cell text is left as it is.
        For Each r As iGRow In iGridLibrary.Rows
            Dim x As Integer
            Dim strT As String = r.Cells("tag_track").Text
            ' Val stops at the first non-numeric character, so "1/9" gives 1 and text with no
            ' leading number gives 0; empty text is set to 0 directly.
            If strT = "" Then
                x = 0
            ElseIf strT.Contains("/") Then
                '1/9
                x = CInt((Val(strT)))
            Else
                x = CInt(Val(strT))
            End If
            r.Cells("tag_track").AuxValue = x
            ' BPM text such as "120.5" becomes 120.5, and non-numeric text becomes 0.
            r.Cells("tag_BPM").AuxValue = Val(r.Cells("tag_BPM").Text)

            ' A DBNull length is stored as 0, so every row holds a number.
            If IsDBNull(r.Cells("FileLength").Value) Then
                r.Cells("FileLength").AuxValue = 0
            Else
                r.Cells("FileLength").AuxValue = Val(r.Cells("FileLength").Value)
            End If

        Next
    End Sub

End Class
