' Lets the user choose a screen logo image, one of eight check-button styles and three fonts
' (button, comment and title), and previews each choice on sample controls before it is saved. On
' load, LoadValues reads the logo and the style from iniAmpsFx. TabsPrepare then reads the fonts
' with bLoading set, so change events raised while it fills the controls are not counted as edits.
' After that, every font or style handler calls TabsLock, which sets bDirtyFonts, and then
' refreshes the matching preview. btnClose writes the fonts only when bDirtyFonts is set, always
' writes the style and logo path, and then closes; btnCancel closes without writing.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmCustDisplay
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkSection1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSection2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSection0 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBold5 As System.Windows.Forms.CheckBox
    Friend WithEvents pnlTrack0 As System.Windows.Forms.Panel
    Friend WithEvents lblComments0 As System.Windows.Forms.Label
    Friend WithEvents lblTrack0 As System.Windows.Forms.Label
    Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton15 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton13 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton7 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton9 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtLogoPath As System.Windows.Forms.TextBox
    Friend WithEvents panelDJLogo As System.Windows.Forms.Panel
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents uTabConfig As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents uFont2 As Infragistics.Win.UltraWinEditors.UltraFontNameEditor
    Friend WithEvents uFont1 As Infragistics.Win.UltraWinEditors.UltraFontNameEditor
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblScreenInfo00 As System.Windows.Forms.Label
    Friend WithEvents numFont4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkBold4 As System.Windows.Forms.CheckBox
    Friend WithEvents uFont4 As Infragistics.Win.UltraWinEditors.UltraFontNameEditor
    Friend WithEvents numFont5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents uFont5 As Infragistics.Win.UltraWinEditors.UltraFontNameEditor
    Friend WithEvents tmrClock As System.Windows.Forms.Timer
    Friend WithEvents rbStyle8 As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyle7 As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyle6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyle5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyle4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyle3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyle2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbStyle1 As System.Windows.Forms.RadioButton
    Friend WithEvents numFont3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkBold3 As System.Windows.Forms.CheckBox
    Friend WithEvents uFont3 As Infragistics.Win.UltraWinEditors.UltraFontNameEditor
    Friend WithEvents panelBankSample As System.Windows.Forms.Panel
    Friend WithEvents chkBank2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBank0 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBank3 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBank1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents panelSectionSample As System.Windows.Forms.Panel
    Friend WithEvents chkSection3 As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' True only while TabsPrepare fills the font controls; TabsLock reads it so that change events
    ''' raised by that filling leave bDirtyFonts unset.
    ''' </summary>
    Private bLoading As Boolean
    ''' <summary>
    ''' Set by TabsLock on any user change to a font or the style, and btnClose_Click writes the
    ''' fonts only when it is True. It is Public, so code outside this form can read it.
    ''' </summary>
    Public bDirtyFonts As Boolean


    ''' <summary>
    ''' Stops the clock timer on every way the form closes: through btnClose, through btnCancel or
    ''' through the window's own close box.
    ''' </summary>
    Private Sub frmCustDisplay_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrClock.Enabled = False
    End Sub

    ''' <summary>
    ''' The language layout is set first, then the logo and style, then the fonts.
    ''' </summary>
    Private Sub frmConfigDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckSetLanguage()
        LoadValues()
        TabsPrepare(0)
        bLoading = False
    End Sub

    ''' <summary>
    ''' Current style number, taken from the stored setting or from the clicked radio button's Tag;
    ''' SaveValues writes it back as it stands.
    ''' </summary>
    Private iStyleID As Integer

    Private Sub LoadValues()
        Dim setting As String = iniAmpsFx.GetSetting("Display/ScreenLogo", "")
        txtLogoPath.Text = setting
        If setting = "" Then
            'use default
        Else
            ' A missing or unreadable file is ignored. The panel stays empty, but txtLogoPath
            ' still shows the stored path, so closing with btnClose saves that path again.
            Try
                panelDJLogo.BackgroundImage = Image.FromFile(setting)
            Catch ex As Exception
                'ignore image file exceptions
            End Try
        End If
        ' Val reads leading digits and gives 0 for text it cannot parse, so "5" gives 5 and "abc"
        ' gives 0. A number outside 2 to 8, such as 0 or 12, checks rbStyle1 below, but iStyleID
        ' keeps that number, and it is what StyleButtons receives and SaveValues writes.
        iStyleID = CInt(Val(iniAmpsFx.GetSetting("Display/CatStyle", "8")))
        Select Case iStyleID
            Case 2
                rbStyle2.Checked = True
            Case 3
                rbStyle3.Checked = True
            Case 4
                rbStyle4.Checked = True
            Case 5
                rbStyle5.Checked = True
            Case 6
                rbStyle6.Checked = True
            Case 7
                rbStyle7.Checked = True
            Case 8
                rbStyle8.Checked = True
            Case Else
                rbStyle1.Checked = True
        End Select
        ' Applies the loaded style to the sample check editors so the preview matches the checked
        ' radio button when the form opens.
        SetStyles(StyleButtons(iStyleID))
    End Sub

    ''' <summary>
    ''' Runs on every btnClose whatever bDirtyFonts holds, so the style and logo path are written
    ''' even when no font changed.
    ''' </summary>
    Private Sub SaveValues()
        iniAmpsFx.SaveSetting("Display", "CatStyle", iStyleID.ToString())
        iniAmpsFx.SaveSetting("Display", "ScreenLogo", txtLogoPath.Text)
    End Sub

    Private Sub CheckSetLanguage()
        ' Only the right-to-left branch changes the tab orientation; the other branch leaves
        ' uTabConfig as it was and only puts the font drop-down buttons on the right.
        If bRTL Then
            uTabConfig.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
            uFont1.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
            uFont2.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
            uFont3.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
            uFont4.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
            uFont5.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
        Else
            uFont1.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
            uFont2.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
            uFont3.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
            uFont4.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
            uFont5.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
        End If
    End Sub

    Private Sub TabsPrepare(ByVal index As Integer)
        ' Every path out of TabsPrepare clears bLoading again at the end.
        bLoading = True
        Dim FontName As String
        Dim FontBold As Boolean
        Dim FontSize As Integer
        Select Case index
            ' Only index 0 fills anything. Other indexes just set and clear bLoading.
            Case 0  'about
                ' Str puts a leading space before a positive number. With 32 bits per pixel and a
                ' 1920 by 1040 working area, the label reads "1920 x 1040  32 bit color" with two
                ' spaces. WorkingArea excludes taskbars and docked bars.
                Dim sBPP As String = " " & Str(Screen.PrimaryScreen.BitsPerPixel) & " bit color"
                Dim r As Rectangle = Screen.PrimaryScreen.WorkingArea
                Dim sSize As String = r.Width & " x " & r.Height
                lblScreenInfo00.Text = sSize & sBPP
                FontName = iniAmpsFx.GetSetting("Fonts/ButtonName", "Tahoma")
                ' With Option Strict Off, the stored strings are converted implicitly: "False" or
                ' "True" to Boolean and "9" to Integer. Text that does not convert raises an
                ' exception, and NumericUpDown rejects a size outside numFont3's Minimum and
                ' Maximum.
                FontBold = iniAmpsFx.GetSetting("Fonts/ButtonBold", "False")
                FontSize = iniAmpsFx.GetSetting("Fonts/ButtonSize", "9")
                uFont3.Text = FontName
                numFont3.Value = FontSize
                chkBold3.Checked = FontBold
                ' The explicit call is needed because the change events above do not fire when a
                ' control already holds the loaded value, and then nothing else would push the
                ' font to the previews.
                ProcessButtonFont()
                FontName = iniAmpsFx.GetSetting("Fonts/CommentName", "Tahoma")
                FontBold = iniAmpsFx.GetSetting("Fonts/CommentBold", "False")
                FontSize = iniAmpsFx.GetSetting("Fonts/CommentSize", "9")
                uFont4.Text = FontName
                numFont4.Value = FontSize
                chkBold4.Checked = FontBold
                ProcessCommentFont()
                FontName = iniAmpsFx.GetSetting("Fonts/TitleName", "Tahoma")
                FontBold = iniAmpsFx.GetSetting("Fonts/TitleBold", "False")
                FontSize = iniAmpsFx.GetSetting("Fonts/TitleSize", "9")
                uFont5.Text = FontName
                numFont5.Value = FontSize
                chkBold5.Checked = FontBold
                ProcessTitleFont()
        End Select
        bLoading = False
    End Sub

    ''' <summary>
    ''' Builds one font from uFont3's name, numFont3's size and chkBold3, then shows it on those two
    ''' editors and on all eight sample check editors in the bank and section panels.
    ''' </summary>
    Private Sub ProcessButtonFont()
        Dim FontName As String = uFont3.Text
        Dim FontSize As Integer = Convert.ToInt32(numFont3.Value)
        Dim FontStyle As System.Drawing.FontStyle = FontStyle.Regular
        If chkBold3.Checked = True Then FontStyle = FontStyle.Bold
        Dim newFont As Font
        ' An unusable size such as 0 makes the Font constructor throw. The preview then falls back
        ' to Tahoma 8 regular, while the controls keep the values that failed. An unknown family
        ' name does not throw, because GDI+ substitutes another font.
        Try
            newFont = New Font(FontName, FontSize, FontStyle)
        Catch ex As Exception
            newFont = New Font("Tahoma", 8, FontStyle.Regular)
        End Try
        uFont3.Font = newFont
        ' The spin box height is copied after the new font is assigned, so it takes the editor's
        ' height after the font change.
        numFont3.Height = uFont3.Height
        numFont3.Font = uFont3.Font
        chkBank0.Font = newFont
        chkBank1.Font = newFont
        chkBank2.Font = newFont
        chkBank3.Font = newFont
        chkSection0.Font = newFont
        chkSection1.Font = newFont
        chkSection2.Font = newFont
        chkSection3.Font = newFont
    End Sub

    ''' <summary>
    ''' Same steps as ProcessButtonFont, for the comment font, previewed on lblComments0, with a
    ''' Tahoma 9 fallback.
    ''' </summary>
    Private Sub ProcessCommentFont()
        Dim FontName As String = uFont4.Text
        Dim FontSize As Integer = Convert.ToInt32(numFont4.Value)
        Dim FontStyle As System.Drawing.FontStyle = FontStyle.Regular
        If chkBold4.Checked = True Then FontStyle = FontStyle.Bold
        Dim newFont As Font
        Try
            newFont = New Font(FontName, FontSize, FontStyle)
        Catch ex As Exception
            newFont = New Font("Tahoma", 9, FontStyle.Regular)
        End Try
        uFont4.Font = newFont
        numFont4.Height = uFont4.Height
        numFont4.Font = uFont4.Font
        lblComments0.Font = uFont4.Font
    End Sub

    ''' <summary>
    ''' Same steps as ProcessButtonFont, for the title font, previewed on lblTrack0, with a Tahoma 9
    ''' fallback.
    ''' </summary>
    Private Sub ProcessTitleFont()
        Dim FontName As String = uFont5.Text
        Dim FontSize As Integer = Convert.ToInt32(numFont5.Value)
        Dim FontStyle As System.Drawing.FontStyle = FontStyle.Regular
        If chkBold5.Checked = True Then FontStyle = FontStyle.Bold
        Dim newFont As Font
        Try
            newFont = New Font(FontName, FontSize, FontStyle)
        Catch ex As Exception
            newFont = New Font("Tahoma", 9, FontStyle.Regular)
        End Try
        uFont5.Font = newFont
        numFont5.Height = uFont5.Height
        numFont5.Font = uFont5.Font
        lblTrack0.Font = uFont5.Font
    End Sub

    ''' <summary>
    ''' Each comment-font handler marks the change and refreshes the preview, so the sample follows
    ''' every spin, pick, typed name and bold toggle.
    ''' </summary>
    Private Sub numFont4_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numFont4.ValueChanged
        TabsLock()
        ProcessCommentFont()
    End Sub

    Private Sub uFont4_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles uFont4.SelectionChangeCommitted
        TabsLock()
        ProcessCommentFont()
    End Sub

    ''' <summary>
    ''' Validated covers a font name typed into the editor, which raises no SelectionChangeCommitted
    ''' when the user leaves the control.
    ''' </summary>
    Private Sub uFont4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles uFont4.Validated
        TabsLock()
        ProcessCommentFont()
    End Sub

    Private Sub chkBold4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBold4.CheckedChanged
        TabsLock()
        ProcessCommentFont()
    End Sub

    ''' <summary>
    ''' Marks the fonts dirty only when the change came from the user; while bLoading is True the
    ''' flag is left as it was.
    ''' </summary>
    Private Sub TabsLock()
        If Not bLoading Then bDirtyFonts = True
    End Sub

    ''' <summary>
    ''' Fonts are written first, then the style and logo, and then the form closes; FormClosing then
    ''' stops the timer.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If (bDirtyFonts) Then CommitChanges()
        SaveValues()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything, so the preview changes made on this form are discarded with
    ''' it.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Sub uFont5_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles uFont5.SelectionChangeCommitted
        TabsLock()
        ProcessTitleFont()
    End Sub

    Private Sub uFont5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles uFont5.Validated
        TabsLock()
        ProcessTitleFont()
    End Sub

    Private Sub numFont5_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numFont5.ValueChanged
        TabsLock()
        ProcessTitleFont()
    End Sub

    ''' <summary>
    ''' Reads the current control values rather than the preview fonts, so a size that failed to
    ''' build a font is still saved as entered. FontBold is Boolean, so "1" and "0" are converted to
    ''' True and False before SaveSetting receives them.
    ''' </summary>
    Private Sub CommitChanges()
        Dim FontName As String
        Dim FontBold As Boolean
        Dim FontSize As Integer

        FontName = uFont3.Text
        FontSize = Convert.ToInt32(numFont3.Value)
        If chkBold3.Checked = True Then FontBold = "1" Else FontBold = "0"
        iniAmpsFx.SaveSetting("Fonts", "ButtonName", FontName)
        iniAmpsFx.SaveSetting("Fonts", "ButtonBold", FontBold)
        iniAmpsFx.SaveSetting("Fonts", "ButtonSize", FontSize.ToString)

        FontName = uFont4.Text
        FontSize = Convert.ToInt32(numFont4.Value)
        If chkBold4.Checked = True Then FontBold = "1" Else FontBold = "0"
        iniAmpsFx.SaveSetting("Fonts", "CommentName", FontName)
        iniAmpsFx.SaveSetting("Fonts", "CommentBold", FontBold)
        iniAmpsFx.SaveSetting("Fonts", "CommentSize", FontSize.ToString)

        FontName = uFont5.Text
        FontSize = Convert.ToInt32(numFont5.Value)
        If chkBold5.Checked = True Then FontBold = "1" Else FontBold = "0"
        iniAmpsFx.SaveSetting("Fonts", "TitleName", FontName)
        iniAmpsFx.SaveSetting("Fonts", "TitleBold", FontBold)
        iniAmpsFx.SaveSetting("Fonts", "TitleSize", FontSize.ToString)
    End Sub

    ''' <summary>
    ''' Under Option Strict Off, Tag is converted to Integer implicitly, so each radio button's Tag
    ''' must hold a number. The TabsLock call also sets bDirtyFonts, so a style change makes
    ''' btnClose write the fonts as well.
    ''' </summary>
    Private Sub Style_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbStyle1.Click, rbStyle2.Click, rbStyle3.Click, rbStyle4.Click, rbStyle5.Click, rbStyle6.Click, rbStyle7.Click, rbStyle8.Click
        Dim item As RadioButton = CType(sender, RadioButton)
        iStyleID = item.Tag
        SetStyles(StyleButtons(iStyleID))
        TabsLock()
    End Sub

    Private Sub SetStyles(ByVal style As Infragistics.Win.UIElementButtonStyle)

        Dim item As Infragistics.Win.UltraWinEditors.UltraCheckEditor
        ' The loop variable is typed UltraCheckEditor, so every control placed in either sample
        ' panel must be one; any other control makes the loop throw InvalidCastException.
        For Each item In panelBankSample.Controls
            item.ButtonStyle = style
        Next

        Dim item2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
        For Each item2 In panelSectionSample.Controls
            item2.ButtonStyle = style
        Next
    End Sub

    ''' <summary>
    ''' The sample editors only show the chosen style and font. Toggling one writes nothing and
    ''' leaves bDirtyFonts alone, and focus then moves to btnClose.
    ''' </summary>
    Private Sub SampleCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBank0.Click, chkBank1.Click, chkBank2.Click, chkBank3.Click, chkSection0.Click, chkSection1.Click, chkSection2.Click, chkSection3.Click
        Dim item As Infragistics.Win.UltraWinEditors.UltraCheckEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor)
        If item.Checked Then
            item.Checked = False
        Else
            item.Checked = True
        End If
        btnClose.Focus()
    End Sub

    Private Sub chkBold5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBold5.CheckedChanged
        TabsLock()
        ProcessTitleFont()
    End Sub

    Private Sub uFont3_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles uFont3.SelectionChangeCommitted
        TabsLock()
        ProcessButtonFont()
    End Sub

    Private Sub uFont3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles uFont3.Validated
        TabsLock()
        ProcessButtonFont()
    End Sub

    Private Sub numFont3_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numFont3.ValueChanged
        TabsLock()
        ProcessButtonFont()
    End Sub

    Private Sub chkBold3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBold3.CheckedChanged
        TabsLock()
        ProcessButtonFont()
    End Sub

    ''' <summary>
    ''' The image is detached before it is disposed, so the panel never holds a disposed image.
    ''' SaveValues then writes the empty path, and LoadValues treats an empty path as no logo.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtLogoPath.Text = ""
        Dim oldImage As Image = panelDJLogo.BackgroundImage
        panelDJLogo.BackgroundImage = Nothing
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        DoGetFile()
    End Sub

    Private Sub DoGetFile()
        'modified from source found at:
        'http://msdn2.microsoft.com/en-us/library/microsoft.win32.openfiledialog_properties.aspx
        Dim dialog As New OpenFileDialog()

        dialog.Title = "Open logo file"
        dialog.InitialDirectory = MapPath("c:\")
        ' FilterIndex is 1-based, so 2 selects the second filter entry. RestoreDirectory puts the
        ' process's current directory back after the dialog closes.
        dialog.Filter = "All files (*.*)|*.*|All files (*.*)|*.*"
        dialog.FilterIndex = 2
        dialog.RestoreDirectory = True
        ' Cancelling the dialog leaves the logo and the path unchanged.
        If dialog.ShowDialog() = DialogResult.OK Then CheckLoadLogo(dialog.FileName)
    End Sub

    Private Sub CheckLoadLogo(ByVal fullpath As String)
        Try
            Dim oldImage As Image = panelDJLogo.BackgroundImage
            ' Image.FromFile keeps the file locked while the image is in use. The old image is
            ' disposed only after the new one is in place.
            panelDJLogo.BackgroundImage = Image.FromFile(fullpath)
            If oldImage IsNot Nothing Then oldImage.Dispose()
            ' The path is recorded only after the image loads. On failure the text and the panel
            ' keep what they showed before.
            txtLogoPath.Text = fullpath
        Catch ex As Exception
            ' Shows the exception's own message, for example for a missing file or for a format
            ' that Image.FromFile cannot read.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "File Error")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first three section samples move focus on mouse down; chkSection3 and the bank
    ''' samples move it only through SampleCheck_Click.
    ''' </summary>
    Private Sub chk_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkSection0.MouseDown, _
            chkSection1.MouseDown, chkSection2.MouseDown
        btnClose.Focus()
    End Sub

End Class
