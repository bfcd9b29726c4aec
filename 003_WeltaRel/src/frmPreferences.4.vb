' Loads preference values from the registry and My.Settings into the form's controls, previews
' font choices live on sample controls, and writes the values back when the form is closed with
' the close button. TabsPrepare fills the font and row-colour controls, and the Prepare methods
' fill the autocomplete, advanced, editor and player controls. Each font's ProcessFont method
' builds a Font from that font's name box, size spinner and bold box, then applies it to the
' preview controls, re-measuring grid rows for the fonts that drive a grid. Every font-control
' handler calls TabsLock to set the shared bDirtyFonts flag, so btnClose writes the font keys only
' after some font control changed, while the other Save methods run on every close. Cancel closes
' without writing anything.
Option Strict Off
Option Explicit On
Imports TenTec.Windows.iGridLib
Partial Public Class frmPreferences
	Inherits System.Windows.Forms.Form
#Region "PREPARATIONS"
    ''' <summary>
    ''' Fills the controls of one preferences tab from stored values; only index 0 is handled, and
    ''' any other index does nothing.
    ''' </summary>
    Private Sub TabsPrepare(ByVal index As Integer)

        Select Case index
            Case 0          'EDITFIELDS
                Dim sInfo As String
                Dim sResolution As String
                Dim r As Rectangle
                Dim sOriginalName As String
                Dim bBold As Boolean
                Dim nSize As Integer

                ' Str adds a leading space for positive numbers, so 32 gives " 32" and sInfo
                ' becomes "  32 bit color" with two spaces.
                sInfo = " " & Str(Screen.PrimaryScreen.BitsPerPixel) & " bit color"
                ' WorkingArea excludes the taskbar, so a 1920x1080 screen with a 40-pixel taskbar
                ' at the bottom reports 1920 x 1040, not the full resolution.
                r = Screen.PrimaryScreen.WorkingArea
                sResolution = r.Width & " x " & r.Height
                lblScreenInfo00.Text = sResolution & sInfo

                '---------------------------------------------------------
                sOriginalName = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font1Name", "Tahoma")
                ' With Option Strict Off the stored text is converted implicitly, so "False"
                ' becomes a Boolean and "9" becomes an Integer; the last argument is the value
                ' used when the key is absent.
                bBold = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font1Bold", "False")
                nSize = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font1Size", "9")
                'FONT 1: Default Edit Data Font
                uFont1.Text = sOriginalName
                ' Name, size and bold are all set before ProcessFont1 runs, so the preview is
                ' built from the complete loaded triple rather than a mix of old and new values.
                numFont1.Value = nSize
                chkBold1.Checked = bBold
                ProcessFont1()
                '---------------------------------------------------------------------
                'FONT 3: Category Fonts (just bold or not bold)
                '---------------------------------------------------------------------
                sOriginalName = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font3Name", "Tahoma")
                bBold = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font3Bold", "False")
                nSize = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font3Size", "8")
                uFont3.Text = sOriginalName
                numFont3.Value = nSize
                chkBold3.Checked = bBold
                ProcessFont3()

                '-------------------------------------------------------------------------
                'FONT 4: Export Font (if all goes well)
                '-------------------------------------------------------------------------
                sOriginalName = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font4Name", "Tahoma")
                bBold = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font4Bold", "False")
                nSize = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font4Size", "9")
                uFont4.Text = sOriginalName
                numFont4.Value = nSize
                chkBold4.Checked = bBold
                ProcessFont4()

                'FONT 5: Not Used
                sOriginalName = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font5Name", "Tahoma")
                ' Font 5 has no bold setting: bold is forced off here, ProcessFont5 always uses
                ' the regular style, and CommitChanges writes no Font5Bold key.
                bBold = False
                nSize = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font5Size", "8")
                uFont5.Text = sOriginalName
                numFont5.Value = nSize
                ProcessFont5()

                'FONT 6: NOT USED
                sOriginalName = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font6Name", "Tahoma")
                bBold = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font6Bold", "True")
                nSize = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font6Size", "18")

                'Good ole NORMAL Row Color
                UltraColorPicker1.Color = My.Settings.RowColor1
                UltraColorPicker2.Color = My.Settings.RowColor2
                ' Exactly one of the two radio buttons is checked, chosen by the stored
                ' custom-colour flag.
                If My.Settings.bCustomRowColor Then
                    rbCustomColor.Checked = True
                Else
                    rbNormal.Checked = True
                End If

        End Select

    End Sub
#End Region
#Region "FONTS"
    ''' <summary>
    ''' Recomputes row heights on both sample grids after a font change; the Fields grid is always
    ''' measured too, so one method serves both ProcessFont1 and ProcessFont4.
    ''' </summary>
    Private Sub AdjustRowHeight()
        '-------------------------------------------------------------
        'SET ROW HEIGHT - iGRID SAMPLE TAB
        '-------------------------------------------------------------
        iGridSample.BeginUpdate()
        ' BeginUpdate suspends redrawing, and the Finally block makes sure EndUpdate runs even if
        ' measuring or resizing throws, so the grid never stays frozen.
        Try
            ' The preferred height is measured with the grid's current font, so ProcessFont1 must
            ' assign iGridSample.Font before calling this method.
            iGridSample.DefaultRow.Height = iGridSample.GetPreferredRowHeight(True, True)

            ' Existing rows are given the new default height one by one, so that every row already
            ' in the grid matches the new font.
            For Each r As iGRow In iGridSample.Rows
                r.Height = iGridSample.DefaultRow.Height
            Next
        Finally
            iGridSample.EndUpdate()
        End Try

        '-------------------------------------------------------------
        'SET ROW HEIGHT - IGRID FIELDS TAB
        '-------------------------------------------------------------
        IGridFields.BeginUpdate()
        Try
            ' Same steps as above for the Fields grid, whose font is set by ProcessFont4.
            IGridFields.DefaultRow.Height = IGridFields.GetPreferredRowHeight(True, True)
            For Each r As iGRow In IGridFields.Rows
                r.Height = IGridFields.DefaultRow.Height
            Next
        Finally
            IGridFields.EndUpdate()
        End Try


    End Sub

#End Region

    'FONT STUFF
    Private Sub numFont1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numFont1.ValueChanged
        ' Marks the fonts as changed before rebuilding the preview, so btnClose knows to run
        ' CommitChanges.
        Call TabsLock()
        ProcessFont1()
    End Sub
    Private Sub uFont1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont1.SelectionChangeCommitted
        Call TabsLock()
        ProcessFont1()
    End Sub
    Private Sub uFont1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont1.Validated
        Call TabsLock()
        ProcessFont1()
    End Sub
    Private Sub numFont3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numFont3.ValueChanged
        Call TabsLock()
        ProcessFont3()
    End Sub
    Private Sub numFont4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numFont4.ValueChanged
        Call TabsLock()
        ProcessFont4()
    End Sub
    Private Sub uFont3_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont3.SelectionChangeCommitted
        Call TabsLock()
        ProcessFont3()
    End Sub
    Private Sub uFont3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont3.Validated
        Call TabsLock()
        ProcessFont3()
    End Sub
    Private Sub uFont4_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont4.SelectionChangeCommitted
        Call TabsLock()
        ProcessFont4()
    End Sub
    Private Sub uFont4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont4.Validated
        Call TabsLock()
        ProcessFont4()
    End Sub
    Private Sub chkBold3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBold3.CheckedChanged
        Call TabsLock()
        ProcessFont3()
    End Sub
    Private Sub chkBold4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBold4.CheckedChanged
        Call TabsLock()
        ProcessFont4()
    End Sub
    ''' <summary>
    ''' Only sets the shared bDirtyFonts flag; btnClose reads it to decide whether CommitChanges
    ''' runs.
    ''' </summary>
    Private Sub TabsLock()
        bDirtyFonts = True
    End Sub

    'FONTS
    Private Sub ProcessFont1()
        ' Builds Font 1 from its name box, size spinner and bold box, then applies it to its own
        ' editor controls and to the sample grid.
        Dim styX As System.Drawing.FontStyle
        Dim sizX As Integer
        Dim nsize As Integer
        Dim bBold As Boolean
        Dim fnt As System.Drawing.Font

        ' Convert.ToInt32 rounds a decimal to the nearest even integer, so 9.5 gives 10 and 8.5
        ' gives 8; fractional sizes are not kept.
        nsize = Convert.ToInt32(numFont1.Value)
        sizX = nsize

        styX = FontStyle.Regular
        If chkBold1.Checked = True Then
            styX = FontStyle.Bold
        End If

        ' If the Font constructor throws, for example on a size of 0, which it rejects, the
        ' preview falls back to Tahoma 9 regular instead of failing.
        Try
            fnt = New System.Drawing.Font(uFont1.Text, CType(sizX, Single), styX)
        Catch ex As Exception
            fnt = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
        End Try


        ' The combo box gets the font first; its Height then reflects the new font, and that
        ' height is copied to the spinner so the two controls line up.
        uFont1.Font = fnt
        numFont1.Height = uFont1.Height
        numFont1.Font = uFont1.Font
        ' The sample grid shows Font 1, and AdjustRowHeight below measures rows with this font.
        iGridSample.Font = uFont1.Font

        Call AdjustRowHeight()

    End Sub
    ''' <summary>
    ''' Builds Font 3 the same way as Font 1 and applies it only to the category check boxes; no
    ''' grid uses it, so row heights are not recomputed.
    ''' </summary>
    Private Sub ProcessFont3()
        Dim styX As System.Drawing.FontStyle
        Dim sizX As Integer
        Dim nsize As Integer
        Dim bBold As Boolean
        Dim fnt As System.Drawing.Font

        nsize = Convert.ToInt32(numFont3.Value)
        sizX = nsize

        styX = FontStyle.Regular
        If chkBold3.Checked = True Then
            styX = FontStyle.Bold
        End If

        Try
            fnt = New System.Drawing.Font(uFont3.Text, CType(sizX, Single), styX)
        Catch ex As Exception
            ' The fallback here is Tahoma 8, the same size as Font 3's registry default.
            fnt = New System.Drawing.Font("Tahoma", 8, FontStyle.Regular)
        End Try

        ' Font 3 is applied to the four category check boxes in addition to its own editor
        ' controls.
        uFont3.Font = fnt
        numFont3.Height = uFont3.Height
        numFont3.Font = uFont3.Font

        '20100105 : New Categories
        chkCatS1.Font = fnt
        chkCatS2.Font = fnt
        chkCatS3.Font = fnt
        chkCatS4.Font = fnt

    End Sub
    ''' <summary>
    ''' Builds Font 4 the same way as Font 1 and applies it to the Fields grid, then re-measures the
    ''' rows of both sample grids.
    ''' </summary>
    Private Sub ProcessFont4()
        Dim styX As System.Drawing.FontStyle
        Dim sizX As Integer
        Dim nsize As Integer
        Dim bBold As Boolean
        Dim fnt As System.Drawing.Font

        nsize = Convert.ToInt32(numFont4.Value)
        sizX = nsize

        styX = FontStyle.Regular
        If chkBold4.Checked = True Then
            styX = FontStyle.Bold
        End If
        Try
            fnt = New System.Drawing.Font(uFont4.Text, CType(sizX, Single), styX)
        Catch ex As Exception
            fnt = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
        End Try


        uFont4.Font = fnt
        numFont4.Height = uFont4.Height
        numFont4.Font = uFont4.Font
        ' AdjustRowHeight measures this grid with the font assigned here, so this assignment must
        ' come before the call below.
        IGridFields.Font = uFont4.Font

        Call AdjustRowHeight()

    End Sub
    ''' <summary>
    ''' Builds Font 5 from its name box and size spinner only; the style is always regular because
    ''' Font 5 has no bold check box.
    ''' </summary>
    Private Sub ProcessFont5()
        Dim styX As System.Drawing.FontStyle
        Dim sizX As Integer
        Dim nsize As Integer
        Dim fnt As System.Drawing.Font

        nsize = Convert.ToInt32(numFont5.Value)
        sizX = nsize

        styX = FontStyle.Regular
        Try
            fnt = New System.Drawing.Font(uFont5.Text, CType(sizX, Single), styX)
        Catch ex As Exception
            fnt = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
        End Try


        uFont5.Font = fnt
        numFont5.Height = uFont5.Height
        numFont5.Font = uFont5.Font
        ' Unlike Fonts 1 and 4, Font 5 drives ugBox1 rather than a grid, so no row heights are
        ' recomputed.
        ugBox1.Font = uFont5.Font
    End Sub


    ''' <summary>
    ''' Same steps as the other font handlers: flag the fonts as changed, then refresh the Font 1
    ''' preview.
    ''' </summary>
    Private Sub chkBold1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBold1.CheckedChanged
        TabsLock()
        ProcessFont1()
    End Sub

    ''' <summary>
    ''' Saves in a fixed order and then closes: the font keys only when some font control was
    ''' touched, the remaining groups on every close.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If bDirtyFonts Then Call CommitChanges()
        SaveValues()
        SaveAudioEditor()
        SaveAudioPlayer()
        SaveAutoComplete()
        SaveAdvanced()
        ' Close runs only after every save call has returned, so an exception in any of them
        ' leaves the form open.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything; font changes made so far affected only this form's preview
    ''' controls.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub uFont5_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont5.SelectionChangeCommitted
        Call TabsLock()
        ProcessFont5()
    End Sub

    Private Sub uFont5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFont5.Validated
        Call TabsLock()
        ProcessFont5()
    End Sub

    Private Sub numFont5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numFont5.ValueChanged
        Call TabsLock()
        ProcessFont5()
    End Sub

    ''' <summary>
    ''' Writes the current name, size and bold state of Fonts 1, 3 and 4, and the name and size of
    ''' Font 5, under the same Fonts key and value names that TabsPrepare reads.
    ''' </summary>
    Private Sub CommitChanges()
        Dim sOriginalName As String
        Dim bBold As Boolean
        Dim nSize As Integer

        '----------------------------------------------------------------------------
        'FONT 1
        '----------------------------------------------------------------------------
        sOriginalName = uFont1.Text
        ' The size is rounded to an integer as in ProcessFont1, so the stored size matches the
        ' size shown in the preview.
        nSize = Convert.ToInt32(numFont1.Value)
        ' bBold is a Boolean, so with Option Strict Off the string "1" becomes True and "0"
        ' becomes False.
        If chkBold1.Checked Then
            bBold = "1"
        Else
            bBold = "0"
        End If
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font1Name", sOriginalName)
        ' CStr of a Boolean gives "True" or "False", which is what gets stored; TabsPrepare
        ' converts that text straight back to a Boolean.
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font1Bold", CStr(bBold))
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font1Size", CStr(nSize))

        '----------------------------------------------------------------------------
        'FONT 3
        '----------------------------------------------------------------------------
        sOriginalName = uFont3.Text
        nSize = Convert.ToInt32(numFont3.Value)
        If chkBold3.Checked Then
            bBold = "1"
        Else
            bBold = "0"
        End If
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font3Name", sOriginalName)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font3Bold", CStr(bBold))
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font3Size", CStr(nSize))

        '----------------------------------------------------------------------------
        'FONT 4
        '----------------------------------------------------------------------------
        sOriginalName = uFont4.Text
        nSize = Convert.ToInt32(numFont4.Value)
        If chkBold4.Checked Then
            bBold = "1"
        Else
            bBold = "0"
        End If
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font4Name", sOriginalName)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font4Bold", CStr(bBold))
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font4Size", CStr(nSize))

        '----------------------------------------------------------------------------
        'FONT 5: NOT USED
        '----------------------------------------------------------------------------
        sOriginalName = uFont5.Text
        ' Only name and size are stored for Font 5, in line with TabsPrepare forcing its bold
        ' state off.
        nSize = Convert.ToInt32(numFont5.Value)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font5Name", sOriginalName)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Fonts", "Font5Size", CStr(nSize))

    End Sub


    ''' <summary>
    ''' Opens the Windows Regional Options control panel applet through rundll32; any failure to
    ''' start it is caught and ignored, so the preferences form stays open either way.
    ''' </summary>
    Private Sub lblCPRegional_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Const CONST_REGIONAL As String = "rundll32.exe shell32.dll,Control_RunDLL intl.cpl,,0"

        Try
            Dim x As Double
            ' Shell returns the process ID of the started program; the value is not used
            ' afterwards.
            x = Shell(CONST_REGIONAL, AppWinStyle.NormalFocus)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub rbDateTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets the shared bDirtyFormat flag, marking the date format as changed.
        bDirtyFormat = True
    End Sub

    Private Sub rbDateOnly_Click(ByVal sender As System.Object, ByVal e As _
System.EventArgs)
        bDirtyFormat = True
    End Sub

    '---------------------------------------------------------------------------
    'CHANGE TRANSPARENT VALUES ON THE FLY
    '---------------------------------------------------------------------------
    Private Sub sliderAlpha_ValueChanged(sender As Object, e As EventArgs) Handles sliderAlpha.ValueChanged

        ' Maps the slider to an opacity between 0 and 1 in reverse: a slider value of 30 gives
        ' (100 - 30) / 100 = 0.7, and 100 gives 0.
        Dim i As Single
        i = 100 - sliderAlpha.Value
        i = i / 100
        Me.iGridSample.ScrollBarSettings.Opacity = i

    End Sub

    '---------------------------------------------------------------------------
    'SHOW THE APPROPRIATE PREFERENCES BASED ON ROWTEXT
    '---------------------------------------------------------------------------
    Private Sub iGridPrefs_CurRowChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iGridPrefs.CurRowChanged
        ' The current row's row-text cell holds the name passed to ShowPanel, so the text in each
        ' row of the menu grid must match a name that ShowPanel expects.
        ShowPanel(iGridPrefs.CurRow.RowTextCell.Text)
    End Sub

    '---------------------------------------------------------------------------
    'AUTOCOMPLETE
    '---------------------------------------------------------------------------
    Private Sub PrepareAutoComplete()
        Dim b As Boolean

        ' Autocomplete flags are read from WeltaRel\Options, while the advanced flags below are read
        ' from AMPS4\Options. These names must match the ones passed to SaveOptionMM in
        ' SaveAutoComplete.
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AutoArtist", "1")
        chkAutoArtist.Checked = b

        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AutoAlbum", "1")
        chkAutoAlbum.Checked = b

        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AutoYear", "1")
        chkAutoYear.Checked = b

    End Sub

    '---------------------------------------------------------------------------
    'OTHER OPTIONS
    '---------------------------------------------------------------------------
    Private Sub PrepareAdvanced()
        Dim b As Boolean

        ' Every advanced flag defaults to "1" (on) when its key is missing, except MinTools, which
        ' defaults to "0" (off).
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "HighLight", "1")
        chkAMPSHighLight.Checked = b
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "MinTools", "0")
        chkMinTools.Checked = b
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "ExitPrompt", "1")
        chkPromptExit.Checked = b
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "id3v1Prompt", "1")
        chkPromptid3v1.Checked = b
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "id3v2Prompt", "1")
        chkPromptid3v2.Checked = b
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "apetagPrompt", "1")
        chkPromptAPEtags.Checked = b
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "RemovePrompt", "1")
        chkPromptRemove.Checked = b
        b = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "DeletePrompt", "1")
        chkPromptDelete.Checked = b

    End Sub
    ''' <summary>
    ''' Saves the three autocomplete check boxes under the same names PrepareAutoComplete reads.
    ''' </summary>
    Private Sub SaveAutoComplete()
        Dim b As Boolean

        b = chkAutoArtist.Checked
        SaveOptionMM("AutoArtist", b)
        b = chkAutoAlbum.Checked
        SaveOptionMM("AutoAlbum", b)
        b = chkAutoYear.Checked
        SaveOptionMM("AutoYear", b)

    End Sub
    ''' <summary>
    ''' Saves each advanced check box under the same name PrepareAdvanced reads it from; a renamed
    ''' value would no longer be found on the next load and would fall back to its default.
    ''' </summary>
    Private Sub SaveAdvanced()
        Dim b As Boolean

        b = chkAMPSHighLight.Checked
        SaveOption("HighLight", b)
        b = chkMinTools.Checked
        SaveOption("MinTools", b)
        b = chkPromptExit.Checked
        SaveOption("ExitPrompt", b)
        b = chkPromptid3v1.Checked
        SaveOption("id3v1Prompt", b)
        b = chkPromptid3v2.Checked
        SaveOption("id3v2Prompt", b)
        b = chkPromptAPEtags.Checked
        SaveOption("apetagPrompt", b)
        b = chkPromptRemove.Checked
        SaveOption("RemovePrompt", b)
        b = chkPromptDelete.Checked
        SaveOption("DeletePrompt", b)

    End Sub
    Private Sub PrepareAudioEditor()
        Dim sSo As String
        ' The stored "0" or "1" is kept as text and converted implicitly when assigned to Checked,
        ' giving False or True.
        sSo = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "SoundEditor", "0")
        rbEditor.Checked = sSo

        'Program Path
        Dim s As String
        ' An empty string is the default for each missing path, parameter or target value, so the
        ' text boxes start blank.
        s = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "ProgramPath", "")
        txtPath.Text = s
        s = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "Params", "")
        txtParams.Text = s
        s = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "Target", "")
        txtTargetCommand.Text = s

    End Sub
    Private Sub PrepareAudioPlayer()
        '-------------------------------------------------------------------------
        'PREVIEW
        '-------------------------------------------------------------------------
        Dim sPreview As String
        ' Preview and second-try options default to "1" (on) when their keys are missing.
        sPreview = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "AMPSPreview", "1")
        ' With Option Strict Off the string is converted to a Boolean in the If test: "1" is True
        ' and "0" is False, while text that is neither a number nor True or False raises
        ' InvalidCastException.
        If sPreview Then
            chkAmpsPreview.Checked = True
        Else
            chkAmpsPreview.Checked = False
        End If

        sPreview = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "SecondTry", "1")
        If sPreview Then
            chkSecondTry.Checked = True
        Else
            chkSecondTry.Checked = False
        End If

        '-------------------------------------------------------------------------
        'EXTERNAL PLAYER
        '-------------------------------------------------------------------------
        Dim sPleyr As String
        Dim nPlay As Double

        sPleyr = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "Player", "0")
        ' Val reads the leading number of the text and returns 0 when there is none, so "2" gives
        ' 2 and "abc" gives 0.
        nPlay = Val(sPleyr)

        ' A value of 2 selects the external player; 1 checks neither radio button, leaving both as
        ' they are; any other value, including 0, selects the default player.
        Select Case nPlay
            Case 1

            Case 2
                rbExternalPlayer.Checked = True

            Case Else
                rbDefaultPlayer.Checked = True

        End Select

        'Program Path
        Dim s As String
        s = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayerPath", "")
        txtPlayerPath.Text = s
        s = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayParams", "")
        txtPlayParams.Text = s
        s = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayTarget", "")
        txtPlayTarget.Text = s

    End Sub

    ''' <summary>
    ''' Writes the editor choice as "1" or "0" (the form PrepareAudioEditor reads back) along with
    ''' the editor's path, parameters and composed target command.
    ''' </summary>
    Private Sub SaveAudioEditor()
        If rbEditor.Checked Then
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "SoundEditor", "1")
        Else
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "SoundEditor", "0")
        End If

        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "ProgramPath", txtPath.Text)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "Params", txtParams.Text)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "Target", txtTargetCommand.Text)

    End Sub
    ''' <summary>
    ''' Writes the preview flags as "1" or "0" and the player choice as "2" for external or "0"
    ''' otherwise; 1 is never written, so after a save the next load always checks one of the two
    ''' player radio buttons.
    ''' </summary>
    Private Sub SaveAudioPlayer()
        '-----------------------------------------------------------------
        'Preview
        '-----------------------------------------------------------------
        If chkAmpsPreview.Checked Then
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "AMPSPreview", "1")
        Else
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "AMPSPreview", "0")
        End If
        If chkSecondTry.Checked Then
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "SecondTry", "1")
        Else
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "SecondTry", "0")
        End If

        '----------------------------------------------------------------
        'PLAYER
        '----------------------------------------------------------------
        If rbExternalPlayer.Checked Then
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "Player", "2")
        Else
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "Player", "0")
        End If

        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayerPath", txtPlayerPath.Text)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayParams", txtPlayParams.Text)
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayTarget", txtPlayTarget.Text)

    End Sub


    '-----------------------------------------------------------------
    'GOLDWAVE
    '-----------------------------------------------------------------
    Private Sub cmdGoldWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoldWave.Click
        ' Each preset button fills in an install path and command-line switches for one known
        ' editor, then rebuilds the target command from them.
        txtPath.Text = "C:\Program Files\Goldwave\Goldwave.exe filename"
        txtParams.Text = "-nosplash"
        GenerateTargetAE()

    End Sub

    '-----------------------------------------------------------------
    'AUDACITY
    '-----------------------------------------------------------------
    Private Sub cmdAudacity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAudacity.Click
        txtPath.Text = "C:\Program Files\Audacity\audacity.exe"
        txtParams.Text = ""
        GenerateTargetAE()

    End Sub
    '-----------------------------------------------------------------
    'AUDITION
    '-----------------------------------------------------------------
    Private Sub cmdAudition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAudition.Click
        txtPath.Text = "C:\Program Files\Adobe\Adobe Audition 2.0\audition.exe"
        txtParams.Text = "/autoplay:n"
        GenerateTargetAE()

    End Sub

    '-----------------------------------------------------------------
    'CE2000
    '-----------------------------------------------------------------
    Private Sub cmdCE2000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCE2000.Click
        txtPath.Text = "C:\Program Files\Cool2000\Cool2000.exe"
        txtParams.Text = "/autoplay:n"
        GenerateTargetAE()

    End Sub
    ''' <summary>
    ''' Joins path, the quoted %file% placeholder and the parameters with single spaces: a path of
    ''' "C:\Program Files\Cool2000\Cool2000.exe" with "/autoplay:n" gives C:\Program
    ''' Files\Cool2000\Cool2000.exe "%file%" /autoplay:n, and empty parameters leave a trailing
    ''' space.
    ''' </summary>
    Private Sub GenerateTargetAE()
        txtTargetCommand.Text = txtPath.Text & " " & Chr(34) & "%file%" & Chr(34) & " " & txtParams.Text

    End Sub
    ''' <summary>
    ''' Joins only the player path and its parameters with one space; unlike GenerateTargetAE it
    ''' adds no %file% placeholder, so any placeholder must already be in the parameters box.
    ''' </summary>
    Private Sub GenerateTargetAudioPlayer()
        txtPlayTarget.Text = txtPlayerPath.Text & " " & txtPlayParams.Text

    End Sub

    ''' <summary>
    ''' Rebuilds the target command each time the path or parameters box loses focus after editing,
    ''' so the target text tracks them.
    ''' </summary>
    Private Sub txtPath_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.Validated
        GenerateTargetAE()
    End Sub

    Private Sub txtParams_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParams.Validated
        GenerateTargetAE()

    End Sub


    '-----------------------------------------------------------------
    'MEDIA PLAYER PREF
    '-----------------------------------------------------------------
    Private Sub cmdSetMediaPlayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetMediaPlayer.Click
        ' Switches to the external player and puts the quoted %file% placeholder into the
        ' parameters after /Play, because GenerateTargetAudioPlayer does not add one itself.
        rbExternalPlayer.Checked = True
        txtPlayerPath.Text = GoFindWindowsMediaPath()
        txtPlayParams.Text = "/Play " & Chr(34) & "%file%" & Chr(34)
        GenerateTargetAudioPlayer()
    End Sub

End Class
