' Edits one sound-effect entry held in a row of the main form's grid. The caller fills ThisTrack,
' and on load the form shows its text fields and graphic, then pulls volume, speed and pitch from
' the grid into three sliders. Each slider's ValueChange handler turns the slider position back
' into a track value and updates its status label. When the grid row has a positive SoundNumb, the
' handler also pushes the value to the ABAX control on the main form, so a loaded sound changes as
' it plays. The grid is only written by WriteValues, which runs from OK, Save or Clear, and
' choosing a new sound file goes through the main form's ProcessFileAdd and then re-reads the row.
Imports System.IO

Friend Class frmEditTrack
    Inherits System.Windows.Forms.Form
#Region "Variables & Types"

    ''' <summary>
    ''' Neutral values are Volume 100, Speed 100 and Pitch 1000, as the reset handlers show; iBank,
    ''' iSection and iTrack together select the grid row.
    ''' </summary>
    Structure FXTrack
        Dim Name, Comment, Path, GraphicPath As String
        Dim Volume As Integer
        Dim Speed As Integer
        Dim Pitch As Integer
        Dim iBank As Integer
        Dim iSection As Integer
        Dim iTrack As Integer
        Dim LoopPlay As Boolean
        Dim Length As Integer
        Dim VisualLength As String
        Dim myGridRow As Integer
    End Structure

    Public iLength As Integer
    ''' <summary>
    ''' Set by FontRuler during Load and read straight after it to pick a smaller status font.
    ''' </summary>
    Private bLargeFonts As Boolean
    ''' <summary>
    ''' Must be filled by the caller before the form loads, since Load reads it at once; every grid
    ''' lookup here derives the row from its iBank, iSection and iTrack.
    ''' </summary>
    Public ThisTrack As FXTrack
    ''' <summary>
    ''' Sound ID last fetched by the Delta methods; GetSoundID itself works on a local of the same
    ''' name.
    ''' </summary>
    Dim mySoundID As Integer

#End Region

#Region "Manage form"

    Private Sub frmEditTrack_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FontRuler must run first because it sets bLargeFonts, which the next test reads.
        FontRuler()
        If bLargeFonts = True Then
            Dim FontNormalMed As Font = New Font("Tahoma", 5, FontStyle.Regular)
            lblVolumeStatus.Font = FontNormalMed
            lblSpeedStatus.Font = FontNormalMed
            lblPitchStatus.Font = FontNormalMed
        End If
        'Setup image lists.
        slVolSlider.TrackerImageList = slImgExGray
        slSpeedSlider.TrackerImageList = slImgExBlk2
        slPitchSlider.TrackerImageList = slImgExBlk2
        ' Display is filled before params; LoadParams moves the sliders, whose ValueChange
        ' handlers may push values to the player straight away.
        LoadDisplay()
        LoadParams()
    End Sub

    Private Sub LoadDisplay()
        'Load sound information
        txtFullPath.Text = ThisTrack.Path
        txtName.Text = ThisTrack.Name
        txtComment.Text = ThisTrack.Comment
        txtLength.Text = modCommon.PlayTimeFormat(ThisTrack.Length)
        'Setup loop value
        If ThisTrack.LoopPlay = True Then
            chkLoop.Checked = True
        Else
            chkLoop.Checked = False
        End If
        txtGraphic.Text = modCommon.ParseGraphic(ThisTrack.GraphicPath)
        ' The picture is only loaded when ParseGraphic returns text; a missing or unreadable file
        ' leaves the box empty instead of raising.
        If txtGraphic.Text <> "" Then
            Try
                pbGraphic.BackgroundImage = Image.FromFile(ThisTrack.GraphicPath)
            Catch ex As Exception
                pbGraphic.BackgroundImage = Nothing
            End Try
        End If
    End Sub

    Private Sub LoadParams()
        'Load Volume, Speed and Pitch parameters.       
        Dim myGridRow As Integer
        ' The row number is the three indexes written one after another as decimal digits, e.g.
        ' bank 1, section 2, track 3 gives row 123; the same formula appears in every method that
        ' touches the grid.
        myGridRow = Val(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))
        ThisTrack.Volume = frmMain.iGridFX.Cells(myGridRow, "Volume").Value
        ThisTrack.Speed = frmMain.iGridFX.Cells(myGridRow, "Speed").Value
        ThisTrack.Pitch = frmMain.iGridFX.Cells(myGridRow, "Pitch").Value
        'Setup sliders.
        slVolSlider.Value = ThisTrack.Volume
        ' The speed slider is offset by 90, so speed 100 sits at position 10, and UpdateSpeed adds
        ' the 90 back.
        slSpeedSlider.Value = ThisTrack.Speed - 90
        slPitchSlider.Value = GetPitchSlider(ThisTrack.Pitch)
    End Sub

    ''' <summary>
    ''' Maps pitch (500 to 1500, 1000 neutral) to slider position 0 to 200: e.g. 1250 gives (1250 -
    ''' 1000) / 5 + 100 = 150. Out-of-range pitch resets to 1000, not to the nearest end.
    ''' </summary>
    Private Function GetPitchSlider(ByVal inPitch As Integer) As Integer
        '1 = 5
        If inPitch > 1500 Then inPitch = 1000
        If inPitch < 500 Then inPitch = 1000
        Dim x As Integer = inPitch
        x -= 1000
        ' Integer /= divides as floating point and rounds back, so a pitch of 1003 gives 3 / 5 =
        ' 0.6, which becomes 1 here, not 0.
        x /= 5
        x += 100
        Return x
    End Function

#End Region

#Region "Manage buttons"


    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' Reloads volume, speed and pitch from the grid before playing, so the sliders go back to
        ' the last written values.
        LoadParams()
        frmMain.RequestPlay(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        frmMain.RequestStop(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim x As MsgBoxResult = MsgBox("Blank this entry?", MsgBoxStyle.YesNo, "Clear Entry")
        If x = MsgBoxResult.Yes Then
            ' Stops the sound first so it does not keep playing from an entry that is being
            ' blanked.
            frmMain.RequestStop(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))
            ThisTrack.Name = ""
            ThisTrack.Comment = ""
            ThisTrack.Path = ""
            ThisTrack.GraphicPath = ""
            ThisTrack.Length = 0
            ' Volume reaches ThisTrack only through the slider's ValueChange handler, whereas
            ' speed and pitch are also set directly.
            slVolSlider.Value = 100
            ThisTrack.Speed = 100
            slSpeedSlider.Value = ThisTrack.Speed - 90
            ThisTrack.Pitch = 1000
            slPitchSlider.Value = 100
            LoadDisplay()
            ' WriteValues takes Name and Comment from the text boxes, which LoadDisplay has just
            ' emptied.
            WriteValues()
            ' Clears the row's Ready flag; CInt converts the Double that Val returns.
            frmMain.iGridFX.Cells(CInt(Val(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))), "Ready").Value = 0
        End If
    End Sub

#End Region

#Region "Manage volume"

    Private Sub lblVolZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVolZero.Click
        ' UpdateVolume is also called directly, so the label and player are refreshed even if
        ' setting the same value raises no ValueChange.
        ThisTrack.Volume = 100
        slVolSlider.Value = ThisTrack.Volume
        UpdateVolume()
    End Sub

    Private Sub lblVolPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVolPlus.Click
        ' Volume moves 2 per click, while speed and pitch move 1.
        slVolSlider.Value += 2
    End Sub

    Private Sub lblVolMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVolMinus.Click
        slVolSlider.Value -= 2
    End Sub

#End Region

#Region "Manage speed"

    Private Sub lblSpeedZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpeedZero.Click
        ThisTrack.Speed = 100
        ' Unlike the volume reset, UpdateSpeed runs here only through the slider's ValueChange
        ' handler.
        slSpeedSlider.Value = ThisTrack.Speed - 90
    End Sub

    Private Sub lblSpeedPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpeedPlus.Click
        slSpeedSlider.Value += 1
    End Sub

    Private Sub lblSpeedMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpeedMinus.Click
        slSpeedSlider.Value -= 1
    End Sub

    Private Sub slSpeedSlider_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles slSpeedSlider.ValueChange
        UpdateSpeed()
    End Sub

    Private Sub slPitchSlider_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles slPitchSlider.ValueChange
        UpdatePitch()
    End Sub

#End Region

#Region "Manage pitch"

    Private Sub lblPitchZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPitchZero.Click
        ' Position 100 maps to pitch 1000, the neutral value.
        slPitchSlider.Value = 100
    End Sub

    Private Sub lblPitchPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPitchPlus.Click
        ' One slider step is 5 pitch units, shown as 0.5 in the status label.
        slPitchSlider.Value += 1
    End Sub

    Private Sub lblPitchMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPitchMinus.Click
        slPitchSlider.Value -= 1
    End Sub

#End Region

#Region "Screen Resolution Checks"

    Private Sub FontRuler()
        'Check for high resolution screen
        Dim g As Graphics = Me.CreateGraphics
        ' Measures a three-digit value in the status font; a width over 20 pixels is taken as a
        ' large-font display.
        Dim i As Single = g.MeasureString("100", lblSpeedStatus.Font).Width
        Dim AdjustedWidth As Integer = CInt(i)
        If AdjustedWidth > 20 Then bLargeFonts = True
    End Sub

#End Region

#Region "Volume Handler"

    Private Sub UpdateVolume()
        'Lets do the volume adjust now.
        ThisTrack.Volume = slVolSlider.Value
        ' The label shows volume relative to 100, so 100 reads 0 and 150 reads +50.
        lblVolumeStatus.Text = CalcVisualVolume(ThisTrack.Volume - 100)
        DeltaVolume()
    End Sub

#End Region

#Region "Speed Handler"

    Private Sub UpdateSpeed()
        'Perform the speed control.
        ThisTrack.Speed = 90 + slSpeedSlider.Value
        lblSpeedStatus.Text = CalcVisualSpeed(ThisTrack.Speed)
        DeltaSpeed()
    End Sub

#End Region

#Region "Pitch Handler"

    Private Sub UpdatePitch()
        'Lets do the pitch control now.
        ThisTrack.Pitch = 1000 + (slPitchSlider.Value * 5) - 500
        lblPitchStatus.Text = CalcVisualPitch(ThisTrack.Pitch - 1000)
        DeltaPitch()
    End Sub

#End Region

#Region "Visual functions"

    ''' <summary>
    ''' The ends of the range show as +99 and -99, keeping at most two digits; zero and negatives
    ''' use the number's own form, and positives get a plus sign.
    ''' </summary>
    Public Function CalcVisualVolume(ByVal mVolume As Integer) As String
        If mVolume = 100 Then
            Return "+99"
        ElseIf (mVolume = -100) Then
            Return "-99"
        Else
            If mVolume < 1 Then
                Return mVolume
            Else
                Return "+" & mVolume
            End If
        End If
    End Function

    Public Function CalcVisualSpeed(ByVal mspeed As Integer) As String
        If mspeed > 100 Then
            ' & binds more loosely than -, so speed 110 gives "+10"; 100 gives "0" and 95 gives
            ' "-5".
            Return "+" & mspeed - 100
        Else
            Return mspeed - 100
        End If
    End Function

    Public Function CalcVisualPitch(ByVal mPitchAdjust As Integer) As String
        Dim mTemp As String
        ' For an Integer this test is the same as >= 0, so zero gets a plus sign.
        If mPitchAdjust > -0.1 Then
            mTemp = "+" & (mPitchAdjust / 10)
        Else
            mTemp = (mPitchAdjust / 10)
        End If
        ' Whole numbers get a trailing .0: 250 becomes "+25.0" and 0 becomes "+0.0", while 25
        ' stays "+2.5".
        If mPitchAdjust Mod 10 = 0 Then
            mTemp &= ".0"
        End If
        Return mTemp
    End Function

#End Region

#Region "ABAX Connection"

    Private Sub slVolSlider_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles slVolSlider.ValueChange
        UpdateVolume()
    End Sub

    Private Function GetSoundID() As Integer
        'Use parent X,Y,Z to retrieve SoundNumb.
        Dim myGridRow As Integer
        Dim mySoundID As Integer
        myGridRow = Val(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))
        ' SoundNumb is the player's ID for the row's loaded sound; the Delta methods treat 0 or
        ' less as nothing loaded and skip the call.
        mySoundID = frmMain.iGridFX.Cells(myGridRow, "SoundNumb").Value
        Return mySoundID
    End Function

    Private Sub DeltaVolume()
        mySoundID = GetSoundID()
        If mySoundID > 0 Then
            ' The track volume is passed for both volume arguments.
            frmMain.AxABAX1.SetVolume(CShort(mySoundID), CShort(ThisTrack.Volume), CShort(ThisTrack.Volume))
        End If
    End Sub

    Private Sub DeltaSpeed()
        mySoundID = GetSoundID()
        If mySoundID > 0 Then
            frmMain.AxABAX1.SetSpeed(CShort(mySoundID), CShort(ThisTrack.Speed))
        End If
    End Sub

    Private Sub DeltaPitch()
        mySoundID = GetSoundID()
        If mySoundID > 0 Then
            frmMain.AxABAX1.SetPitch(CShort(mySoundID), CShort(ThisTrack.Pitch))
        End If
    End Sub

#End Region

#Region "Save & Exit form"

    ''' <summary>
    ''' Copies the form's values into the grid row. Path and GraphicPath come from ThisTrack, while
    ''' Name and Comment come from the text boxes, so typed edits are not copied into ThisTrack.
    ''' </summary>
    Private Sub WriteValues()
        ' Write back the display info into the primary display
        'Get appropriate grid row
        Dim myGridRow As Integer
        myGridRow = Val(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))

        'Get parameters
        With frmMain.iGridFX
            .Cells(myGridRow, "FullPath").Value = ThisTrack.Path
            .Cells(myGridRow, "Name").Value = txtName.Text
            .Cells(myGridRow, "Comment").Value = txtComment.Text
            .Cells(myGridRow, "Graphic").Value = ThisTrack.GraphicPath
        End With

        'Reset looping
        If chkLoop.Checked = True Then
            frmMain.iGridFX.Cells(myGridRow, "Loop").Value = 1
            frmMain.iGridFX.Cells(myGridRow, "VisualLength").Value = "LOOP"
        Else
            frmMain.iGridFX.Cells(myGridRow, "Loop").Value = 0
            frmMain.iGridFX.Cells(myGridRow, "VisualLength").Value = modCommon.PlayTimeFormat(ThisTrack.Length)
        End If

        frmMain.iGridFX.Cells(myGridRow, "Volume").Value = ThisTrack.Volume
        frmMain.iGridFX.Cells(myGridRow, "Speed").Value = ThisTrack.Speed
        frmMain.iGridFX.Cells(myGridRow, "Pitch").Value = ThisTrack.Pitch
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        WriteValues()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        WriteValues()
    End Sub

#End Region

#Region "Manage graphics"

    Private Sub cmdGraphicClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGraphicClear.Click
        txtGraphic.Text = ""
        ThisTrack.GraphicPath = ""
        pbGraphic.BackgroundImage = Nothing
    End Sub

    Private Sub cmdPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPick.Click
        'Browse for more sounds.
        Me.OpenGraphicDialog.Multiselect = False
        Dim path As String
        path = ThisTrack.GraphicPath
        If path = "" Then
            Me.OpenGraphicDialog.FileName = ""
            Me.OpenGraphicDialog.InitialDirectory = MapPath(sBasePath & "graphics\")
        Else
            Me.OpenGraphicDialog.FileName = path
        End If
        ' The dialog result is not checked; on cancel FileName keeps the preset, so an empty
        ' preset exits and an existing path is loaded again.
        Me.OpenGraphicDialog.ShowDialog()
        path = Me.OpenGraphicDialog.FileName
        If path = "" Then Exit Sub
        If File.Exists(path) Then
            ThisTrack.GraphicPath = path
            txtGraphic.Text = modCommon.ParseGraphic(path)
            Try
                ' The old image is disposed only after the new one is assigned, so the picture box
                ' never shows a disposed image; if loading fails the box is cleared and the old
                ' image is not disposed.
                Dim oldImage As Image = pbGraphic.BackgroundImage
                pbGraphic.BackgroundImage = Image.FromFile(path)
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception
                pbGraphic.BackgroundImage = Nothing
            End Try
        End If
    End Sub

#End Region

#Region "Direct file reference"

    Private Sub cmdBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseFile.Click
        'Browse for more sounds.
        Me.OpenFileDialog.Multiselect = False
        Dim path As String
        path = ThisTrack.Path
        If path = "" Then
            Me.OpenFileDialog.FileName = ""
            Me.OpenFileDialog.InitialDirectory = MapPath(sBasePath & "sounds\")
        Else
            Me.OpenFileDialog.FileName = path
        End If
        Me.OpenFileDialog.ShowDialog()
        path = Me.OpenFileDialog.FileName
        If path = "" Then Exit Sub
        If File.Exists(path) Then
            'Process this file and add it...
            Dim myGridRow As Integer
            myGridRow = Val(CStr(ThisTrack.iBank) & CStr(ThisTrack.iSection) & CStr(ThisTrack.iTrack))
            ' ProcessFileAdd fills the grid row from the file; the form then reads the row back
            ' rather than using path itself.
            frmMain.ProcessFileAdd(myGridRow, path)
            With frmMain
                ' Appending "" turns a Nothing cell text into an empty string.
                ThisTrack.Path = .iGridFX.Cells(myGridRow, "FullPath").Text & ""
                ThisTrack.Name = .iGridFX.Cells(myGridRow, "Name").Text & ""
                ThisTrack.Comment = .iGridFX.Cells(myGridRow, "Comment").Text & ""
                ThisTrack.GraphicPath = .iGridFX.Cells(myGridRow, "Graphic").Text & ""
                If .iGridFX.Cells(myGridRow, "Loop").Value = 1 Then
                    ThisTrack.LoopPlay = True
                Else
                    ThisTrack.LoopPlay = False
                End If
                ThisTrack.Length = .iGridFX.Cells(myGridRow, "Length").Value
            End With
            ' Refreshes both the display and the sliders, since the row's values may have changed.
            LoadDisplay()
            LoadParams()
        End If
    End Sub


#End Region

End Class
