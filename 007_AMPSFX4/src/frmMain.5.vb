Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Diagnostics

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Local Variables
    Private c As Date

    Private Sub ProcessCommentFont()
        Dim bold As Boolean
        Dim passFont As System.Drawing.Font
        Dim style As System.Drawing.FontStyle
        Dim sz As Int32
        Dim nm As String

        ' String data
        nm = modCommon.iniAmpsFx.GetSetting("Fonts/CommentName", "Tahoma")
        ' CInt and CBool sit outside the Try. A non-numeric size or non-boolean bold setting
        ' throws here rather than falling back.
        sz = CInt(modCommon.iniAmpsFx.GetSetting("Fonts/CommentSize", "9"))
        bold = CBool(modCommon.iniAmpsFx.GetSetting("Fonts/CommentBold", "False"))

        ' Font style
        style = FontStyle.Regular
        If bold Then
            style = FontStyle.Bold
        End If

        ' Create the font
        Try
            ' An invalid name or size falls back to 9pt Tahoma regular. One Font instance is
            ' shared by all ten labels.
            passFont = New System.Drawing.Font(nm, CSng(sz), style)
        Catch ex As Exception
            ' What a total and utter pisser
            passFont = New System.Drawing.Font("Tahoma", CSng(9), FontStyle.Regular)
        End Try

        ' Set the font for all the comment labels
        Me.lblComments0.Font = passFont
        Me.lblComments1.Font = passFont
        Me.lblComments2.Font = passFont
        Me.lblComments3.Font = passFont
        Me.lblComments4.Font = passFont
        Me.lblComments5.Font = passFont
        Me.lblComments6.Font = passFont
        Me.lblComments7.Font = passFont
        Me.lblComments8.Font = passFont
        Me.lblComments9.Font = passFont

    End Sub
    Private Sub ProcessTitleFont()
        Dim bold As Boolean
        Dim passFont As System.Drawing.Font
        Dim style As System.Drawing.FontStyle
        Dim sz As Int32
        Dim nm As String

        ' String data
        nm = modCommon.iniAmpsFx.GetSetting("Fonts/TitleName", "Tahoma")
        sz = CInt(modCommon.iniAmpsFx.GetSetting("Fonts/TitleSize", "9"))
        bold = CBool(modCommon.iniAmpsFx.GetSetting("Fonts/TitleBold", "False"))

        ' Font style
        style = FontStyle.Regular
        If bold Then
            style = FontStyle.Bold
        End If

        ' Create the font
        Try
            ' The fallback here is bold, while the default setting is not bold.
            passFont = New System.Drawing.Font(nm, CSng(sz), style)
        Catch ex As Exception
            ' What a total and utter pisser
            passFont = New System.Drawing.Font("Tahoma", CSng(9), FontStyle.Bold)
        End Try

        ' Set the font for all the titles
        Me.lblTrack0.Font = passFont
        Me.lblTrack1.Font = passFont
        Me.lblTrack2.Font = passFont
        Me.lblTrack3.Font = passFont
        Me.lblTrack4.Font = passFont
        Me.lblTrack5.Font = passFont
        Me.lblTrack6.Font = passFont
        Me.lblTrack7.Font = passFont
        Me.lblTrack8.Font = passFont
        Me.lblTrack9.Font = passFont

    End Sub
    ' Options
    Private Sub mnuCustAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustAdvanced.Click
        Dim frmAudioConfig As New frmCustAdvanced

        ' Top window?
        frmAudioConfig.TopMost = True
        ' Show the modal dialog
        frmAudioConfig.ShowDialog()
        ' Simple clean up on the form
        frmAudioConfig.Dispose()
        ' Refocus the grid
        FocusGrid()
    End Sub
    Private Sub SetButtonStyles(ByVal style As Infragistics.Win.UIElementButtonStyle)
        ' Progress though all check boxes on bank panel
        For Each checkbox As Infragistics.Win.UltraWinEditors.UltraCheckEditor In Me.panelBank.Controls
            checkbox.ButtonStyle = style
        Next

        ' Progress though all check boxes on section panel
        For Each checkbox As Infragistics.Win.UltraWinEditors.UltraCheckEditor In Me.panelSection.Controls
            checkbox.ButtonStyle = style
        Next

        ' Progress though all buttons on buttons panel
        For Each thisButton As Infragistics.Win.Misc.UltraButton In Me.panelButtons.Controls
            thisButton.ButtonStyle = style
        Next

        ' Progress though all buttons on stops panel
        For Each thisButton As Infragistics.Win.Misc.UltraButton In Me.panelStops.Controls
            thisButton.ButtonStyle = style
        Next
    End Sub
    ' File Menu
    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
        Dim mySaveFileDialog As New SaveFileDialog

        ' Filter
        mySaveFileDialog.InitialDirectory = MapPath(modCommon.sBasePath & "xml\")
        mySaveFileDialog.Filter = "XML files (*.xml)|*.xml"

        ' Seed with the show name, if we have one
        If sMyShortName <> "" Then
            mySaveFileDialog.FileName = sMyShortName
        End If

        ' Do the open
        If mySaveFileDialog.ShowDialog() = DialogResult.OK Then
            ' The chosen path is kept, so a later Save writes to this file without asking.
            sMyFileName = mySaveFileDialog.FileName
            ' Save the file
            DoSaveFile(sMyFileName)
        End If
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveLibrary.Click
        ' Save the file
        PromptSaveFile()
    End Sub
    Private Sub PromptSaveFile()
        Dim mySaveFileDialog As New SaveFileDialog

        ' Filter
        If sMyFileName = "" Then
            mySaveFileDialog.InitialDirectory = MapPath(modCommon.sBasePath & "xml\")
            mySaveFileDialog.Filter = "XML files (*.xml)|*.xml"

            ' Do the save
            If mySaveFileDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            ' Set form global
            sMyFileName = mySaveFileDialog.FileName
        End If

        ' If we have one
        DoSaveFile(sMyFileName)
    End Sub
    ' Live buttons
    Private Sub StopClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Stop9.Click, Stop8.Click, Stop7.Click, Stop6.Click, Stop5.Click, Stop4.Click, Stop3.Click, Stop2.Click, Stop1.Click, Stop0.Click
        Dim sender_button As Infragistics.Win.Misc.UltraButton
        Dim sender_video As Int32

        ' Get button object
        sender_button = CType(sender, Infragistics.Win.Misc.UltraButton)

        ' Get tag data
        sender_video = CInt(sender_button.Tag)

        ' Refocus the grid
        FocusGrid()

        ' Stop this button
        Me.RequestStop(iCurrentBank & iCurrentSection & sender_video)
    End Sub
    ' Bank Utilities
    Private Sub ClearAllSounds()
        ' Clear all live sounds
        While LiveSounds.Count <> 0
            ' RequestStop must take this key out of LiveSounds, or this loop never ends. It always
            ' stops item 1, so the collection drains from the front.
            RequestStop(LiveSounds.Item(1).ToString)
        End While
    End Sub
    ' Library
    Private Sub mnuFileNewLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNewLibrary.Click
        Dim msgresult As MsgBoxResult
        ' Confirm library blanking
        msgresult = MsgBox("Blank sound library?", MsgBoxStyle.YesNo, "New")
        If msgresult <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' Live sounds are stopped before the grid and the names are reset.
        ClearAllSounds()

        ' Clear the grid to a new state
        ResetGrid()
        ' New library
        sMyShortName = ""
        sMyFileName = ""
        ' This is cleared before DoRefreshCaption so the new title shows no asterisk.
        bDirtyLibrary = False

        ' Load new tracks
        LoadTracks(0, 0)

        ' Set title
        DoRefreshCaption()
    End Sub
    Private Sub DoRefreshCaption()
        Dim sShow As String

        sShow = "AMPSfx"
        ' Worked example: with no short name and unsaved changes, the caption is "AMPSfx -
        ' Untitled*".
        If bDirtyLibrary Then
            If sMyShortName = "" Then
                sShow = sShow + " - Untitled*"
            Else
                sShow = sShow + " - " + sMyShortName + "*"
            End If
        Else
            If sMyShortName = "" Then
                sShow = sShow + " - Untitled"
            Else
                sShow = sShow + " - " + sMyShortName
            End If
        End If

        ' Set the text on the form
        Me.Text = sShow
    End Sub
    ' Play clicks
    Private Sub PlayClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click, Button8.Click, Button7.Click, Button6.Click, Button5.Click, Button4.Click, Button3.Click, Button2.Click, Button1.Click, Button0.Click
        Dim sender_button As Infragistics.Win.Misc.UltraButton
        Dim sender_video As Int32

        ' Get button object
        sender_button = CType(sender, Infragistics.Win.Misc.UltraButton)

        ' Get tag data
        sender_video = CInt(sender_button.Tag)

        ' Refocus the grid
        FocusGrid()

        ' Play this button
        Me.RequestPlay(iCurrentBank & iCurrentSection & sender_video)
    End Sub
    ' File System Drops
    Private Sub Button_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Button9.DragDrop, Button8.DragDrop, Button7.DragDrop, Button6.DragDrop, Button5.DragDrop, Button4.DragDrop, Button3.DragDrop, Button2.DragDrop, Button1.DragDrop, Button0.DragDrop
        Dim sender_button As Infragistics.Win.Misc.UltraButton
        Dim sender_section As Int32
        Dim sFiles() As String

        ' Get button object
        sender_button = CType(sender, Infragistics.Win.Misc.UltraButton)

        ' Get tag data
        sender_section = CInt(Val(iCurrentBank & iCurrentSection & sender_button.Tag))

        ' If we have a file
        If e.Data.GetDataPresent("FileDrop") Then
            ' Get files that were dropped
            sFiles = CType(e.Data.GetData("FileDrop", True), String())
            ' Process them
            DoProcessDrop(sender_section, sFiles)
        End If

        ' Reload tacks in case something changed...
        LoadTracks(iCurrentBank, iCurrentSection)
        ' Refocus the grid
        FocusGrid()
    End Sub
    ' File System Drops
    Private Sub Button_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Button9.DragOver, Button8.DragOver, Button7.DragOver, Button6.DragOver, Button5.DragOver, Button4.DragOver, Button3.DragOver, Button2.DragOver, Button1.DragOver, Button0.DragOver
        ' Only allow file drops
        If e.Data.GetDataPresent("FileDrop") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ' Track edit click
    Private Sub lblTrack0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTrack0.Click

    End Sub
    ' Track Edit Click
    Private Sub mnuEditTrackEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditTrackEdit.Click
        ' Toggle flag
        bAllowTrackEdit = Not bAllowTrackEdit
        ' Set checked
        Me.mnuEditTrackEdit.Checked = bAllowTrackEdit
    End Sub
    Private Sub mnuEditTrackDrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditTrackDrag.Click
        ' Toggle flag
        bAllowTrackDrag = Not bAllowTrackDrag
        ' Set checked
        Me.mnuEditTrackDrag.Checked = Me.bAllowTrackDrag
    End Sub
    Private Sub LaunchSoftReg()
        Dim sEXE As String

        sEXE = ""
        sEXE = MapPath(My.Application.Info.DirectoryPath + "\abkey.exe")

        If IO.File.Exists(sEXE) Then
            ' A failure to start the program is ignored silently.
            Try
                Process.Start(sEXE)
            Catch ex As Exception

            End Try
        Else
            MsgBox("Missing critical files" + vbCrLf + vbCrLf + "Please install AMPS again", , "Application Error")
        End If
    End Sub
    ' Load application registration
    Private Sub LoadRegistration()
        Dim sPath As String
        Dim sRegResult As String
        Dim bSuccess As Boolean
        Dim sExpires As String
        Dim sLicenseType As String

        ' Check for existing registration file
        sPath = MapPath("C:\AMPS_47\")
        If Not IO.File.Exists(sPath & "Registration.txt") Then
            ' No registration file found
            Call LaunchSoftReg()
            End
        End If

        ' Validate registration
        sRegResult = Valid()
        If IsNothing(sRegResult) = False Then
            MsgBox(sRegResult)
            DoShutDown()
        End If

        ' Load license type
        sLicenseType = Me.Registration("LicenseType")
        ' Load expiration
        sExpires = Me.Registration("Expires")

        ' Reformat expiration date
        Try
            sExpires = sExpires.Replace("\:", ":")
            sExpires = Format(sExpires, "Long Date")
        Catch ex As Exception
            sExpires = ""
        End Try

        ' Check types
        bSuccess = False
        ' Check GO
        bSuccess = CheckProduct(sLicenseType)

        If Not bSuccess Then
            ' Tell the user
            MsgBox("Your Fabrikam license key doesn't include this program.", , "AMPSfx : License Key Error")
            ' Exit stage left
            DoShutDown()
        End If

        ' Say something if they're running a trial version
        If sLicenseType = "Trial" Then
            MsgBox("Your trial key expires on " & sExpires, , "AMPSfx : Trial Software")
        End If

    End Sub
    Private Function CheckProduct(ByVal test As String) As Boolean
        ' Lowercase
        test = LCase(test)

        ' Matching is by substring after lowercasing. Any license type that contains one of these
        ' words passes, for example "Pro Trial".
        If test.Contains("trial") Then
            Return True
        End If
        If test.Contains("pro") Then
            Return True
        End If
        If test.Contains("fx") Then
            Return True
        End If
        If test.Contains("vmm") Then
            Return True
        End If

        ' return
        Return False

    End Function
    ' Select audio
    Private Sub mnuCustAudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustAudio.Click
        Dim frmAudio As New frmCustAudio        ' Audio dialog form
        Dim myDevice As Int32                   ' Current audio device

        ' Current audio device
        myDevice = CInt(modCommon.iniAmpsFx.GetSetting("Options/AudioDevice", "0"))
        frmAudio.myDevice = myDevice

        ' Top window?
        frmAudio.TopMost = True
        ' Show the modal dialog
        frmAudio.ShowDialog()

        ' See if this dialog was canceled
        If frmAudio.DialogResult = DialogResult.OK Then
            ' Save the new settings
            myDevice = frmAudio.cmbAudioDevice.SelectedIndex
            modCommon.iniAmpsFx.SaveSetting("Options", "AudioDevice", myDevice.ToString)
            ' Look for selected sound mode
            Dim sSoundType As String

            ' Stays "" when no radio button is checked. If several were checked, the last test
            ' wins.
            sSoundType = ""

            If frmAudio.rbMono.Checked Then
                sSoundType = "Mono"
            End If
            If frmAudio.rbStereo.Checked Then
                sSoundType = "Stereo"
            End If
            If frmAudio.rbMonoL.Checked Then
                sSoundType = "MonoL"
            End If
            If frmAudio.rbMonoR.Checked Then
                sSoundType = "MonoR"
            End If

            ' Save it
            modCommon.iniAmpsFx.SaveSetting("Options", "AudioMode", sSoundType)

            ' Tracked sounds are stopped first so LiveSounds is empty. Then the control is killed
            ' and restarted, after the new device and mode have been saved.
            ClearAllSounds()

            ' Kill all sounds
            Me.AxABAX1.SoundKill()

            ' Re-open the controls
            Me.StartOCX()

        End If

        ' Simple clean up on the form
        frmAudio.Dispose()

    End Sub
    ' Registration test
    Public Function Valid() As String
        Dim myFile As System.IO.FileInfo                                ' Properties File 
        Dim dExpireDate As Date                                         ' Expiration Date
        Dim properties As String                                        ' Properties
        Dim regline As String
        Dim idx As Int32
        Dim key As String
        Dim value As String

        Try
            ' Specify the input file.
            myFile = New IO.FileInfo(MapPath("c:\AMPS_47\Registration.txt"))
            ' Check if the license file exists. 
            If Not myFile.Exists Then
                ' Didn't Find the file.
                Return "Could not find the Registration file."
            End If
            ' Check if the License file can be read.
            If AxABAX1.CheckSecurity Then
                ' Was able to open the file.
                properties = AxABAX1.RegProperties

                ' Check for existing data
                reg = New Collection
                ' An ampersand is not allowed in the .abx file. 
                ' Use in place of the ampersand in the key or 
                ' value pair.
                For Each regline In properties.Split(CChar(vbCr))
                    ' Lines are split on CR only, so each line after the first starts with the LF
                    ' of a CRLF. The control-character check strips it. Comment lines and blank
                    ' lines are skipped.
                    If (regline.StartsWith("#") = False) And (regline.Length > 0) Then

                        If Char.IsControl(regline.ToCharArray()(0)) Then
                            regline = regline.Substring(1)
                        End If

                        ' Get index of =
                        idx = regline.IndexOf("=")

                        ' key will be before =
                        If idx > 0 Then
                            key = regline.Substring(0, idx)
                            value = regline.Substring(idx + 1)
                            ' Add to collection
                            reg.Add(value, key)
                        End If
                    End If
                Next

                ' look up expiration date
                If reg.Contains("Expires") = False Then
                    Return "Could not locate Expiration Date"
                End If

                ' Expiration date is in file 
                dExpireDate = DateTime.Parse(reg.Item("Expires").ToString.Replace("\:", ":"))

                'Check if the Demo key has expired.
                If Date.Compare(DateTime.Now, dExpireDate) > 0 Then
                    Return "License has expired."
                End If

            Else
                ' The license file exists but could not be read.
                Return "The Registration file could not be read."

            End If
            ' Nothing means the license is valid. Every failure returns a message for the caller
            ' to show.
            Return Nothing

        Catch ex As Exception
            Return "Error loading registration."

        End Try

    End Function
    ' Get registration key value
    Default Public ReadOnly Property Registration(ByVal Key As String) As String
        Get

            Dim sKey As String

            sKey = Key

            ' Before Valid has filled reg, every key reads as "".
            If reg Is Nothing Then
                Return ""
            End If

            ' Only these keys are answered. Any other name returns "" even when the file holds it.
            Select Case sKey
                Case "Name", "Email", "LicenseKey", "LicenseType", "Description", "ActivationKey", "Expires"

                Case Else
                    Return ""
            End Select

            ' Allow only for keys we recognize
            If reg.Contains(Key) Then
                Return CStr(reg.Item(Key))
            Else
                Return ""
            End If

        End Get
    End Property
    ' Stay on top of other windows
    Private Sub mnuWindowTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindowTop.Click
        ' Toggle flag
        If bTopWindow Then
            bTopWindow = False
        Else
            bTopWindow = True
        End If

        ' Set the form flag
        TopMost = bTopWindow
        ' Check or uncheck menu
        ' Set checked
        Me.mnuWindowTop.Checked = bTopWindow

    End Sub
    ' Bank Selection
    Private Sub mnuEditBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditBank.Click
        Dim myDialog As New frmEditBank

        ' Show the modal dialog
        myDialog.ShowDialog()

        ' Bank and section are re-applied only when the dialog returned OK.
        If myDialog.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Update to last selected bank
            SetBank()
            SetSection()
        End If

        ' Simple clean up on the form
        myDialog.Dispose()
    End Sub
End Class
