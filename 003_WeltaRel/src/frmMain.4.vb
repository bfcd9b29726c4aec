' Main-form handlers for the track library grid: tool dialogs, multi-file drag and drop, tag
' editing, the tag detail panel, column and toolbar views, and preferences. Grid selection drives
' the detail panel: CurRowChanged calls DoRowRefresh, which calls FillDetail first for the current
' row and then for each other selected row. The tool dialogs share one pattern. They clear the
' current row, optionally minimize the form, and, when the dialog reports changes, rebuild the
' data, the search collection and the search results in that order. Many options come from
' registry strings that are implicitly converted to Boolean or Integer.
Imports TenTec.Windows.iGridLib
Imports TenTec.Windows
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports PlayProgressBar
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections.Specialized

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region "   Tools -- Check & Fixup"
    ''' <summary>
    ''' Runs the validation dialog on the library; it does nothing when the current filter leaves no
    ''' visible rows.
    ''' </summary>
    Private Sub DoValidate()
        '------------------------
        'do validate routines
        '------------------------
        If iVisibleRows < 1 Then
            MsgBox("Validate only works with visible rows", MsgBoxStyle.OkOnly, "Nothing to do")
            Exit Sub
        End If
        '------------------------
        Dim f As New frmValidateFiles
        ' Clearing the current row and refreshing empties the detail panel, so nothing stale is
        ' shown while the dialog may change files.
        iGridLibrary.CurRow = Nothing
        DoRowRefresh()
        ' The window state is saved before minimizing so it can be restored exactly, whether the
        ' form was normal or maximized.
        Dim iFormerState As FormWindowState = WindowState
        If bMinimizeTools Then Me.WindowState = FormWindowState.Minimized
        f.ShowDialog()
        If bMinimizeTools Then Me.WindowState = iFormerState
        ' The dialog reports through bDirty whether it changed anything. Only then is the library
        ' reloaded, the search collection rebuilt from the reloaded data, and the current search
        ' re-applied, in that order.
        If f.bDirty Then
            Me.Cursor = Cursors.WaitCursor
            DoRestartWorld()
            PrepareSearchCollection()
            DoSearchRequest()
            Me.Cursor = Cursors.Default
        End If
        f.Dispose()
        DoSelectFirst()
    End Sub
#End Region
#Region "   Tools -- Analyzer"
    ''' <summary>
    ''' Opens the track analyzer dialog with the same clear, minimize, reload-if-dirty and
    ''' select-first sequence as DoValidate.
    ''' </summary>
    Private Sub DoTagScan()
        '------------------------
        'do ID3 tag analysis
        '------------------------
        If iVisibleRows < 1 Then
            MsgBox("The track analyzer only works on visible tracks", MsgBoxStyle.OkOnly, "Nothing to do")
            Exit Sub
        End If
        '+ Cancel any BW that might be active
        If backgroundDictionary.IsBusy Then
            ' CancelAsync only requests a stop, and the single DoEvents pumps pending messages
            ' once; the worker may still be running when the dialog opens.
            backgroundDictionary.CancelAsync()
            Application.DoEvents()
        End If
        iGridLibrary.CurRow = Nothing
        DoRowRefresh()
        Dim f As New frmTrackAnalyze
        Dim iFormerState As FormWindowState = WindowState
        If bMinimizeTools Then Me.WindowState = FormWindowState.Minimized
        f.ShowDialog()
        If bMinimizeTools Then Me.WindowState = iFormerState
        If f.bDirty Then
            Me.Cursor = Cursors.WaitCursor
            DoRestartWorld()
            PrepareSearchCollection()
            DoSearchRequest()
            Me.Cursor = Cursors.Default
        End If
        f.Dispose()
        DoSelectFirst()
    End Sub
#End Region
#Region "    Multiple DragNDrop"
    ''' <summary>
    ''' Replaces the system drag cursor for the panel's drag. It reads iDragCount, which
    ''' pnlDrag_MouseDown sets before starting the drag.
    ''' </summary>
    Private Sub pnlDrag_GiveFeedback(sender As Object, e As System.Windows.Forms.GiveFeedbackEventArgs) Handles pnlDrag.GiveFeedback
        '-----------------------------------------------------------------------------
        'create our own Drag N Drop cursor so we can show the number of tracks
        '-----------------------------------------------------------------------------
        e.UseDefaultCursors = False
        '------------------------------------------------
        'if only a single track then use the plain drag icon
        '------------------------------------------------
        If iDragCount < 2 Then
            ' A single track gets the plain resource icon, with no count badge.
            Cursor.Current = DragCursor(My.Resources.music_red.Handle)
            Exit Sub
        End If
        '-----------------------------------------------------------
        'create a label with iDragCount showing in a small box
        '-----------------------------------------------------------
        Dim sCount As String = CStr(iDragCount)
        Dim SZone As SizeF
        Dim fSize As Font
        ' A smaller bold Segoe UI is used when the system message-box font is Segoe UI; otherwise
        ' a generic sans-serif at 8 points is used, so the count fits the icon.
        If SystemFonts.MessageBoxFont.Name = "Segoe UI" Then
            fSize = New Font("Segoe UI", 7, FontStyle.Bold)
        Else
            fSize = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        End If
        ' A throwaway 1x1 bitmap supplies a Graphics object only for measuring the count text, so
        ' the badge box can be sized to it.
        Using gg = Graphics.FromImage(New Bitmap(1, 1))
            SZone = gg.MeasureString(sCount, fSize)
        End Using
        Dim B11 As New Bitmap(32, 32)
        ' The icon image replaces the fresh 32x32 bitmap, and the badge is drawn over its top-left
        ' corner. For a count of 12, a wheat box one pixel wider than the measured "12" is filled,
        ' outlined, and the text is drawn at (1,1).
        B11 = Bitmap.FromHicon(My.Resources.music_red.Handle)
        Using GGM As Graphics = Graphics.FromImage(B11)
            GGM.FillRectangle(Brushes.Wheat, 0, 0, SZone.Width + 1, SZone.Height)
            GGM.DrawRectangle(Pens.DarkGoldenrod, 0, 0, SZone.Width + 1, SZone.Height)
            GGM.DrawString(sCount, fSize, Brushes.Black, 1, 1)
        End Using
        Dim oCursor As Cursor = DragCursor(B11.GetHicon())
        Cursor.Current = oCursor
        B11.Dispose()
        fSize.Dispose()
    End Sub
    ''' <summary>
    ''' The cursor of an icon handle. Other systems than Windows take no icon handle as a cursor:
    ''' there the icon's image is written as a 32-bit cursor file, hot spot at its centre as an
    ''' icon's, and the cursor is read from that.
    ''' </summary>
    Private Function DragCursor(ByVal hIcon As IntPtr) As Cursor
        ' A backslash directory separator is used as the test for Windows, where a cursor can be
        ' built straight from the icon handle.
        If Path.DirectorySeparatorChar = "\"c Then Return New Cursor(hIcon)
        Dim bmp As Bitmap = Bitmap.FromHicon(hIcon)
        ' The mask is one bit per pixel with rows padded to 32 bits. For a 32x32 image: (32+31)\32
        ' = 1 dword, 4 bytes per row, times 32 rows = 128 bytes.
        Dim iMask As Integer = ((bmp.Width + 31) \ 32) * 4 * bmp.Height
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        ' File header and its one entry: size, hot spot, data length and offset.
        w.Write(CShort(0)) : w.Write(CShort(2)) : w.Write(CShort(1))
        ' Width and height are stored in single bytes here, so CByte throws for sizes above 255.
        w.Write(CByte(bmp.Width)) : w.Write(CByte(bmp.Height)) : w.Write(CShort(0))
        ' The image data length is the 40-byte header plus 4 bytes per pixel plus the mask: 40 +
        ' 4096 + 128 = 4264 for 32x32. It starts at offset 22, right after the 6-byte file header
        ' and the 16-byte entry.
        w.Write(CShort(bmp.Width \ 2)) : w.Write(CShort(bmp.Height \ 2)) : w.Write(40 + bmp.Width * bmp.Height * 4 + iMask) : w.Write(22)
        ' The image: its header (twice the height, for the mask), the pixels from the bottom row up,
        ' and an empty mask, as the pixels carry their own alpha.
        w.Write(40) : w.Write(bmp.Width) : w.Write(bmp.Height * 2) : w.Write(CShort(1)) : w.Write(CShort(32))
        ' The header fields written so far take 16 of its 40 bytes; these 24 zero bytes fill the
        ' rest, leaving no compression and no palette.
        w.Write(New Byte(23) {})
        For y As Integer = bmp.Height - 1 To 0 Step -1
            For x As Integer = 0 To bmp.Width - 1
                ' ToArgb written little-endian gives the bytes in blue, green, red, alpha order,
                ' the layout a 32-bit bitmap stores.
                w.Write(bmp.GetPixel(x, y).ToArgb())
            Next
        Next
        w.Write(New Byte(iMask - 1) {})
        ' The stream is rewound so the Cursor constructor reads the file from its start.
        ms.Position = 0
        Return New Cursor(ms)
    End Function
    ''' <summary>
    ''' Starts a shell file drag of the selected tracks, so files can be copied into other programs.
    ''' </summary>
    Private Sub pnlDrag_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlDrag.MouseDown
        '--------------------------------------------
        'handle Windows Multiple Files Drag N Drop
        '--------------------------------------------
        If iGridLibrary.SelectedRows.Count < 1 Then Exit Sub '- empty
        '----------------------------------------------
        'Build an array of files for the DnD operation
        'If the entire selection is non-visible then don't operate
        '----------------------------------------------
        Dim myStringCollection As New StringCollection
        Dim bNoneVisible As Boolean = True
        Dim row As iGRow
        For Each row In iGridLibrary.SelectedRows
            If row.Visible Then '- can't select a row other than visible so redundant
                ' Only normal rows are tracks; group header rows have no file path and are
                ' skipped.
                If row.Type = iGRowType.Normal Then
                    Dim sFile As String = BuildFullPath(row.Cells("FilePath").Value, row.Cells("FileName").Value)
                    myStringCollection.Add(sFile)
                    bNoneVisible = False
                End If
            End If '- visible
        Next '- all rows
        ' When no selected row yielded a file, no drag starts and iDragCount keeps its previous
        ' value.
        If bNoneVisible Then Exit Sub
        Dim i As Integer
        Dim sa(myStringCollection.Count - 1) As String
        For i = 0 To myStringCollection.Count - 1
            sa(i) = myStringCollection.Item(i)
        Next
        ' The count must be set before DoDragDrop, because GiveFeedback fires during the drag and
        ' reads it to draw the badge.
        iDragCount = myStringCollection.Count
        Dim dobj As New DataObject
        ' The FileDrop format with auto-conversion lets receivers such as Explorer treat the array
        ' as a list of file paths; only a copy effect is offered, so the originals are never
        ' moved.
        dobj.SetData(DataFormats.FileDrop, True, sa)
        pnlDrag.DoDragDrop(dobj, DragDropEffects.Copy)
    End Sub
#End Region
#Region "   Manage Details Panel"
    Private Sub btnFileDetails_Click(sender As Object, e As System.EventArgs) Handles btnDetails.Click
        DoGetDetails()
    End Sub
#End Region
#Region "   frmMain_Activated - delayed activation tasks"
    ''' <summary>
    ''' One-shot timer: it disables itself on its first tick, re-enables the form, and optionally
    ''' opens the track analyzer.
    ''' </summary>
    Private Sub TimerA_Tick(sender As Object, e As System.EventArgs) Handles TimerA.Tick
        TimerA.Enabled = False
        Me.Enabled = True
        If bAutoFireWizard Then DoTagScan()
    End Sub
#End Region
    Private Sub pnlDrag_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlDrag.Paint

    End Sub
#Region "   FROM Help menu"
    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) Handles mnuHelpAbout.Click
        Dim dlgAbout As New frmAbout
        dlgAbout.ShowDialog()
        dlgAbout.Dispose()
    End Sub
#End Region
#Region "   Visual Prep Options"
    ''' <summary>
    ''' Applies the saved column-group setting at startup; holding Shift forces the group box off
    ''' for this run without changing the saved setting.
    ''' </summary>
    Private Sub PrepareVisuals()
        '------------------------------
        'prepare visual options
        '- column groups show/hide
        '------------------------------
        Dim bX As Boolean = My.Settings("ShowColGroups")
        If Control.ModifierKeys = Keys.Shift Then bX = False
        '- for support about show Group bar
        mnuViewColGroups.Checked = bX
        iGridLibrary.GroupBox.Visible = bX
        bUseGrouping = bX
        ' Must follow setting bUseGrouping, because DoFixSidePanel reads it to size the side
        ' panel.
        DoFixSidePanel()

    End Sub
#End Region
#Region "   ID# Tag Update"
    ''' <summary>
    ''' Writes one tag value to every selected row's file, or to the current row when nothing is
    ''' selected, then re-reads each row's tag.
    ''' </summary>
    Private Sub UpdateID3TagsFromSelection(TagName As String, Value As String)
        '-------------------------------------------------------------
        'Change ID3 tag for all relevent rows WITHOUT there being changes
        'This Sub is looking for a selected range. If none then update CurRow if valid
        '-------------------------------------------------------------
        Me.Cursor = Cursors.WaitCursor
        ' The grid is disabled and its redraw suspended during the loop; the two steps are undone
        ' together at the end.
        iGridLibrary.Enabled = False : iGridLibrary.BeginUpdate()
        If iGridLibrary.SelectedRows.Count = 0 Then
            If iGridLibrary.CurRow IsNot Nothing Then
                UpdateID3Tag(iGridLibrary.CurRow, TagName, Value)
                ' Re-reading the tag right after saving refreshes the row's cells from the file.
                modTasks.TaskReadTag(iGridLibrary.CurRow, True, True, True)
            End If
        Else
            For Each rw As iGRow In iGridLibrary.SelectedRows
                UpdateID3Tag(rw, TagName, Value)
                modTasks.TaskReadTag(rw, True, True, True)
            Next
        End If
        iGridLibrary.EndUpdate() : iGridLibrary.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Writes a single tag field into the row's file. Files whose extension is not .mp3 (compared
    ''' case-insensitively) are skipped silently.
    ''' </summary>
    Private Sub UpdateID3Tag(row As iGRow, TagName As String, Value As String)
        '----------------------------------------------------
        'routine to update a single ID3 tag in a single file
        '----------------------------------------------------
        If row.Cells("FileExt").Text.ToLower <> ".mp3" Then Exit Sub
        Dim mFile As String = BuildFullPath(row.Cells("FilePath").Text, row.Cells("FileName").Text)
        Dim o As New ID3Tag(mFile)
        o.Item(TagName) = Value
        o.DoSaveID3v2()
    End Sub

    ''' <summary>
    ''' Overload for a path; unlike the row version, it does no extension check.
    ''' </summary>
    Private Sub UpdateID3Tag(Filename As String, TagName As String, Value As String)
        '----------------------------------------------------
        'routine to update a single ID3 tag in a single file
        '----------------------------------------------------
        Dim o As New ID3Tag(Filename)
        o.Item(TagName) = Value
        o.DoSaveID3v2()
    End Sub

#End Region

#Region "   Inflag Grid code extensions"
    ''' <summary>
    ''' After an in-place edit, the new value is written both to the database and to the file's tag.
    ''' The column key is used as the field name for both.
    ''' </summary>
    Private Sub iGridLibrary_AfterCommitEdit(sender As Object, e As TenTec.Windows.iGridLib.iGAfterCommitEditEventArgs) Handles iGridLibrary.AfterCommitEdit
        '--------------------------------------------------------------------
        'update the database and ID3 per modified cell
        '--------------------------------------------------------------------
        Dim row As iGRow = iGridLibrary.Rows(e.RowIndex)
        '- update DB
        UpdateDB(row.Cells("ID").Value, iGridLibrary.Cols(e.ColIndex).Key, row.Cells(e.ColIndex).Value)

        '- update ID3
        UpdateID3Tag(row, iGridLibrary.Cols(e.ColIndex).Key, row.Cells(e.ColIndex).Value)

    End Sub
    ''' <summary>
    ''' After regrouping, each auto group row saves its own header text in its Tag, and then the
    ''' search is re-run so the rows match the current filter.
    ''' </summary>
    Private Sub iGridLibrary_AfterContentsGrouped(sender As Object, e As System.EventArgs) Handles iGridLibrary.AfterContentsGrouped
        '----------------------------------
        'when grouping occurs dynamically:
        '   redo rowtags
        '   refresh
        '----------------------------------
        If iGridLibrary.GroupObject.Count > 0 Then
            For Each row As iGRow In iGridLibrary.Rows
                If row.Type = iGRowType.AutoGroupRow Then
                    row.Tag = row.RowTextCell.Text '- saving track count here
                End If
            Next
        End If
        '- refresh grid
        PrepareSearchCollection()
        DoSearchRequest()
    End Sub
    Private Sub iGridLibrary_ColHdrMouseEnter(sender As Object, e As TenTec.Windows.iGridLib.iGColHdrMouseEnterLeaveEventArgs) Handles iGridLibrary.ColHdrMouseEnter
        ' The row context menu is removed while the pointer is over a column header, so a
        ' right-click there shows only the column menu from ColHdrMouseUp.
        iGridLibrary.ContextMenuStrip = Nothing
    End Sub
    Private Sub iGridLibrary_ColHdrMouseLeave(sender As Object, e As TenTec.Windows.iGridLib.iGColHdrMouseEnterLeaveEventArgs) Handles iGridLibrary.ColHdrMouseLeave
        ' Leaving the header restores the row context menu.
        iGridLibrary.ContextMenuStrip = cmRClick
    End Sub
    Private Sub iGridLibrary_ColHdrMouseUp(sender As Object, e As TenTec.Windows.iGridLib.iGColHdrMouseUpEventArgs) Handles iGridLibrary.ColHdrMouseUp
        If e.Button = MouseButtons.Right Then
            ' Column index 0 gets no column menu.
            If e.ColIndex > 0 Then
                PrepareRMenu()
                rClickLibrary.Show(iGridLibrary, New Point(e.Bounds.Right, e.Bounds.Top))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancels the grid's default in-place editor for every cell.
    ''' </summary>
    Private Sub iGridLibrary_RequestEdit(sender As Object, e As TenTec.Windows.iGridLib.iGRequestEditEventArgs) Handles iGridLibrary.RequestEdit
        '- decided not to default on the track editor

        Dim iCol As Integer = e.ColIndex
        e.DoDefault = False

    End Sub
#End Region
#Region "   rotating EDIT buttons that perform a consistent function"
    Private Sub cmdClearAnywhere_Click(sender As Object, e As EventArgs) Handles cmdClearAnywhere.Click
        Dim x As TextBox = txtAnywhere
        x.Text = ""
        x.Focus()
    End Sub
    Private Sub cmdClearFilePath_Click(sender As Object, e As EventArgs) Handles cmdClearFilePath.Click
        Dim x As TextBox = txtFilePath
        x.Text = ""
        x.Focus()
    End Sub
    Private Sub cmdClearFileName_Click(sender As Object, e As EventArgs) Handles cmdClearFileName.Click
        Dim x As TextBox = txtFileName
        x.Text = ""
        x.Focus()
    End Sub
    Private Sub cmdClearTitle_Click(sender As Object, e As EventArgs) Handles cmdClearTitle.Click
        Dim x As TextBox = txtTitle
        x.Text = ""
        x.Focus()
    End Sub
    Private Sub cmdClearArtist_Click(sender As Object, e As EventArgs) Handles cmdClearArtist.Click
        Dim x As TextBox = txtArtist
        x.Text = ""
        x.Focus()
    End Sub
    Private Sub cmdClearAlbum_Click(sender As Object, e As EventArgs) Handles cmdClearAlbum.Click
        Dim x As TextBox = txtAlbum
        x.Text = ""
        x.Focus()
    End Sub
#End Region
#Region "   FROM VIEW MENU -- COLUMN GROUPS"
    Private Sub mnuViewColGroups_Click(sender As Object, e As EventArgs) Handles mnuViewColGroups.Click
        If iGridLibrary.GroupBox.Visible Then
            iGridLibrary.GroupBox.Visible = False
            mnuViewColGroups.Checked = False
        Else
            iGridLibrary.GroupBox.Visible = True
            mnuViewColGroups.Checked = True
        End If
        bUseGrouping = mnuViewColGroups.Checked
        DoFixSidePanel()
    End Sub
    ''' <summary>
    ''' Sizes the top side panel to line up with the grid's group box. When grouping is off, it also
    ''' clears every group and regroups and re-sorts, which returns the grid to a flat sorted list.
    ''' </summary>
    Private Sub DoFixSidePanel()
        '- handles repositioning of the side button panel as related to the Pivot Panel
        '----------------------------------------------------------------------
        'Expand or contract top sidebar panel based on presence of GroupBox
        '----------------------------------------------------------------------
        If bUseGrouping Then
            ' The 12-pixel base plus the group box height keeps the side buttons level with the
            ' first grid row.
            pnlSideTop.Height = 12 + iGridLibrary.GroupBox.Height
        Else
            pnlSideTop.Height = 12
            iGridLibrary.GroupObject.Clear()
            iGridLibrary.Group()
            iGridLibrary.Sort()
        End If

    End Sub
#End Region
#Region "   Genie fix"
    ''' <summary>
    ''' When the file sits in the application folder, it is only opened as a tag object; nothing
    ''' more is done with the object here.
    ''' </summary>
    Private Sub DoFixGenieTrick()
        '- fix genie issue
        Dim sGenieFile As String = BuildFullPath(My.Application.Info.DirectoryPath, "genie.mp3")
        If My.Computer.FileSystem.GetFileInfo(sGenieFile).Exists Then
            Dim t As New ID3Tag(sGenieFile)
        End If
    End Sub
#End Region

#Region "   LoadMainVars"

    ''' <summary>
    ''' Loads the highlight and minimize-tools options from the registry. The string values convert
    ''' to Boolean, where "1" is true and "0" is false.
    ''' </summary>
    Private Sub DoSetHighlight()
        bUseAMPSHighlight = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "HighLight", "1")
        Dim iColor As Color = SystemColors.Highlight
        ' Alpha 100 of 255 keeps the system highlight's RGB but makes it translucent, so cell
        ' colours show through selected rows.
        If bUseAMPSHighlight Then iColor = Color.FromArgb(100, iColor.R, iColor.G, iColor.B)
        With iGridLibrary
            .SelRowsBackColor = iColor
            .SelRowsForeColor = SystemColors.HighlightText
        End With
        bMinimizeTools = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "MinTools", "0")
    End Sub
#End Region
#Region "   Show/Hide Left Sidebar"


    ''' <summary>
    ''' Both the Tools and the File data menu items open the same validation dialog.
    ''' </summary>
    Private Sub mnuToolsValidate_Click(sender As Object, e As EventArgs) Handles mnuToolsValidate.Click, mnuFileDataValidate.Click
        DoValidate()
    End Sub
    ''' <summary>
    ''' Shared handler for the file-property column items. Each item's Tag holds the key of the
    ''' column it controls. The column is hidden when the item reads checked at click time, and
    ''' shown otherwise.
    ''' </summary>
    Private Sub rmnuClick(sender As Object, e As EventArgs) Handles rmnuFileName.Click, rmnuFilePath.Click, _
rmnuFileExt.Click, rmnuFileSize.Click, rmnuFilePlayLength.Click, rmnuFileFormat.Click, rmnuChannels.Click, _
rmnuCollection.Click, rmnuBitRate.Click, rmnuFileCreated.Click, rmnuFIleModified.Click
        Dim mi As ToolStripMenuItem = sender
        Dim sCol As String = mi.Tag
        If mi.Checked Then
            iGridLibrary.Cols(sCol).Visible = False
        Else
            iGridLibrary.Cols(sCol).Visible = True
        End If
        ' Guards against hiding the last visible column.
        CheckZeroVisible()
    End Sub
    ''' <summary>
    ''' Same toggle as rmnuClick for the tag columns, but without the last-column check.
    ''' </summary>
    Private Sub rmnuid3Click(sender As Object, e As EventArgs) Handles rmnuid3Album.Click, rmnuid3Artist.Click, _
rmnuid3BPM.Click, rmnuid3Comment.Click, rmnuid3Genre.Click, rmnuid3Title.Click, rmnuid3Track.Click, _
rmnuid3Tag.Click, rmnuid3Year.Click, rmnuid3TimeStamp.Click, rmnuid3Encoder.Click
        Dim mi As ToolStripMenuItem = sender
        Dim sCol As String = mi.Tag
        If mi.Checked Then
            iGridLibrary.Cols(sCol).Visible = False
        Else
            iGridLibrary.Cols(sCol).Visible = True
        End If
    End Sub

    Private Sub mnuViewColumns_Click(sender As Object, e As EventArgs) Handles mnuViewColumns.Click
        Dim dlg As New frmColumns
        dlg.ShowDialog()
        dlg.Dispose()
        CheckZeroVisible()
    End Sub
    ''' <summary>
    ''' Counts the visible columns and, when none are left, re-shows the Filename column so the grid
    ''' is never empty.
    ''' </summary>
    Private Sub CheckZeroVisible()
        Dim iVCount As Integer = 0
        Dim column As iGCol
        For Each column In iGridLibrary.Cols
            If column.Visible Then iVCount = iVCount + 1
        Next
        If iVCount = 0 Then iGridLibrary.Cols("Filename").Visible = True
    End Sub
#End Region
#Region "   iGrid Selection change area"


    Private Sub iGridLibrary_SelectionChanged(sender As Object, e As EventArgs) Handles iGridLibrary.SelectionChanged
        RefreshStatus()
    End Sub

    ''' <summary>
    ''' Stretches the tag edit boxes to fill the panel right of the title label, less a 6-pixel
    ''' margin. For a 300-pixel panel and a label at left 8, 60 wide: 300 - 6 - 68 = 226.
    ''' </summary>
    Private Sub ugTagPanel_Layout(sender As Object, e As LayoutEventArgs) Handles ugTagPanel.Layout
        Dim iBoxWidth As Integer = ugTagPanel.Width - 6 - (lblTagTitle.Width + lblTagTitle.Left)
        ' Skipped when the panel is too narrow, which avoids zero or negative widths.
        If iBoxWidth > 1 Then
            cmbCollection.Width = iBoxWidth
            txtTagTitle.Width = iBoxWidth
            txtTagArtist.Width = iBoxWidth
            txtTagAlbum.Width = iBoxWidth
            txtTagYear.Width = iBoxWidth
            txtTagComment.Width = iBoxWidth
        End If
    End Sub
    ''' <summary>
    ''' Each of the three boxes gets suggest-append completion from its dictionary only when its
    ''' option is on and the dictionary has been built; otherwise completion is switched off for
    ''' that box.
    ''' </summary>
    Private Sub ConnectAutoComplete()
        '------------------------------------------------------
        'Connect AutoCompletes ONLY when dictionary is ready
        '------------------------------------------------------
        If bAutoArtist And bDictionaryReady Then
            txtTagArtist.AutoCompleteCustomSource = ccdArtist
            txtTagArtist.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            txtTagArtist.AutoCompleteSource = Windows.Forms.AutoCompleteSource.CustomSource
        Else
            txtTagArtist.AutoCompleteSource = Windows.Forms.AutoCompleteSource.None
        End If
        If bAutoAlbum And bDictionaryReady Then
            txtTagAlbum.AutoCompleteCustomSource = ccdAlbum
            txtTagAlbum.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            txtTagAlbum.AutoCompleteSource = Windows.Forms.AutoCompleteSource.CustomSource
        Else
            txtTagAlbum.AutoCompleteSource = Windows.Forms.AutoCompleteSource.None
        End If
        If bAutoYear And bDictionaryReady Then
            txtTagYear.AutoCompleteCustomSource = ccdYear
            txtTagYear.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            txtTagYear.AutoCompleteSource = Windows.Forms.AutoCompleteSource.CustomSource
        Else
            txtTagYear.AutoCompleteSource = Windows.Forms.AutoCompleteSource.None
        End If
    End Sub
    Private Sub iGridLibrary_CurRowChanged(sender As Object, e As EventArgs) Handles iGridLibrary.CurRowChanged

        DoRowRefresh()
    End Sub
    ''' <summary>
    ''' Refreshes the bottom file path, the filter-menu tags and the tag panel from the current row
    ''' and the selection.
    ''' </summary>
    Public Sub DoRowRefresh()
        '----------------------------------------
        'if the row is blank then clear bottom info
        'else 
        '   get the current path name
        '   set the filter for same artist
        '   get the master details for this row
        '----------------------------------------
        If iGridLibrary.CurRow Is Nothing Then
            txtFileInfo.Text = ""
            ClearTagDisplay()
            ' The filter menu items carry the current artist and album in their Tag; with no row
            ' they are cleared, so no filter can use a stale value.
            mnuFilterAddArtistContains.Tag = ""
            mnuFilterAddArtistIs.Tag = ""
            mnuFilterAddAlbumIs.Tag = ""
        Else
            With iGridLibrary.CurRow
                txtFileInfo.Text = BuildFullPath(.Cells("FilePath").Text, .Cells("FileName").Text)
                mnuFilterAddArtistContains.Tag = .Cells("tag_artist").Text
                mnuFilterAddArtistIs.Tag = .Cells("tag_artist").Text
                mnuFilterAddAlbumIs.Tag = .Cells("tag_album").Text
            End With
            '-----------------------------------------
            '- set filter artist enablement
            '-----------------------------------------
            DoRefreshArtistFilter()
            '--------------------------------------------------------------
            'autoplay management: if checked then launch track play async
            '--------------------------------------------------------------
            If chkAutoPreview.Checked Then
                ' Auto-preview plays only for a single selected row, so extending a selection does
                ' not start playback.
                If iGridLibrary.SelectedRows.Count = 1 Then DoPlayTrack(True)
            End If


            '------------------------
            'prepare detail box
            '- if Tag info is consistent then dump it, else leave first value
            '------------------------
            Dim bReset As Boolean = FillDetail(iGridLibrary.CurRow)
            '-----------------------------------------------------------------------------
            'next, for each row selected, add it if consistent, else blank the datafield
            '-----------------------------------------------------------------------------
            If iGridLibrary.SelectedRows.Count > 1 Then
                For Each rt As iGRow In iGridLibrary.SelectedRows
                    If rt.Visible And Not bReset Then bReset = FillDetail(rt, False)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Also clears the file path box, so the whole bottom area is empty.
    ''' </summary>
    Private Sub ClearTagDisplay()
        '------------------------
        'internal TagDisplay
        'utility to clear Tagdisplay values
        '------------------------
        lblTagLink.Text = ""
        txtTagTitle.Text = ""
        txtTagArtist.Text = ""
        txtTagAlbum.Text = ""
        txtTagYear.Text = ""
        txtTagComment.Text = ""
        txtFileInfo.Text = ""
    End Sub
    ''' <summary>
    ''' Fills the tag panel from one row, or merges a further row into it. The first call copies
    ''' values; later calls blank any field whose text differs. For titles "A", "A", "B", the title
    ''' stays "A" after two rows and becomes empty at the third. Returns True only when all six
    ''' fields are blank.
    ''' </summary>
    Public Function FillDetail(ByVal row As iGRow, Optional ByVal first As Boolean = True) As Boolean
        '-------------------------------------------------------------------
        ' when very first datarow is selected, fill with data with no fuss
        ' subsequently, test for consistent data, if not then "blank"
        ' return True if all the tag controls are blank
        '-------------------------------------------------------------------
        Dim bBlanked As Boolean
        With row
            If first Then
                '- if super-first list then no fuss to add-data
                Dim sStat As String = .Cells("tag_Type").Text
                ' An empty tag type shows as "None". A later row with no type is normalized the
                ' same way, so it still matches a "None" label.
                If sStat = "" Then sStat = "None"
                lblTagLink.Text = sStat
                txtTagTitle.Text = .Cells("tag_Title").Text
                txtTagArtist.Text = .Cells("tag_Artist").Text
                txtTagAlbum.Text = .Cells("tag_Album").Text
                txtTagYear.Text = .Cells("tag_Year").Text
                txtTagComment.Text = .Cells("tag_Comment").Text

                bBlanked = False
            Else
                '- add the next list element, if different then blank
                '   if not different then add
                Dim sStat As String = .Cells("tag_Type").Text
                If sStat = "" Then sStat = "None"
                If lblTagLink.Text <> sStat Then lblTagLink.Text = ""
                If txtTagTitle.Text <> .Cells("tag_Title").Text Then txtTagTitle.Text = ""
                If txtTagArtist.Text <> .Cells("tag_Artist").Text Then txtTagArtist.Text = ""
                If txtTagAlbum.Text <> .Cells("tag_Album").Text Then txtTagAlbum.Text = ""
                If txtTagYear.Text <> .Cells("tag_Year").Text Then txtTagYear.Text = ""
                If txtTagComment.Text <> .Cells("tag_Comment").Text Then txtTagComment.Text = ""
                bBlanked = (lblTagLink.Text = "" AndAlso txtTagTitle.Text = "" AndAlso _
                    txtTagArtist.Text = "" AndAlso txtTagAlbum.Text = "" AndAlso _
                    txtTagYear.Text = "" AndAlso txtTagComment.Text = "")
            End If
        End With
        Return bBlanked
    End Function
#End Region
#Region "   Options & Preferences"
    ''' <summary>
    ''' After the preferences dialog, re-applies whatever the dialog marked as changed, and always
    ''' reloads the settings and the highlight.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim f As New frmPreferences
        f.ShowDialog()
        If f.bDirty Then
            ToolTipsMM()
        End If

        If f.bDirtyFonts Then
            DoPrepareFonts()
        End If

        LoadSettings()
        DoSetHighlight()

        If bAudioReady Then
            ' The audio control is stopped and given a second before the preview player may be
            ' started again.
            bAudioReady = False
            fAudio.AxABAX1.SoundKill()
            Threading.Thread.Sleep(1000)
        End If
        ' The preview player is restarted only when the registry option is on; "1" is the default.
        If fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "AMPSPreview", "1") Then StartOCX()

        If f.bDirtyAutoComplete Then DoConnectAutoComplete()
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Attaches the three button tooltips when the help option is on; otherwise tooltips are
    ''' disabled as a whole.
    ''' </summary>
    Private Sub ToolTipsMM()
        If fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "HelpMM", "1") Then
            UltraToolTips.Enabled = True
            UltraToolTips.DisplayStyle = 2
            Dim tt As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
            tt.ToolTipText = "Preview the track with the preferred audio player"
            UltraToolTips.SetUltraToolTip(cmdPreviewPlay, tt)
            Dim tt2 As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
            tt2.ToolTipText = "Edit the track"
            UltraToolTips.SetUltraToolTip(btnFileEdit, tt2)
            Dim tt3 As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
            tt3.ToolTipText = "View the file details"
            UltraToolTips.SetUltraToolTip(btnFileInfo, tt3)
        Else
            UltraToolTips.Enabled = False
        End If
    End Sub

    Private Sub DoPrepareFonts()
        '----------------------------------------------------------------------------
        'Prepare fonts for Library and Tag Boxes and not using images for the tool bar
        'not using image is an XL font issue
        '----------------------------------------------------------------------------
        Call ProcessFont1()

        ' Custom alternating row colours come from the settings; setting Nothing returns both to
        ' the grid's defaults.
        If My.Settings.bCustomRowColor = True Then
            With iGridLibrary
                .BackColorOddRows = My.Settings.RowColor1
                .BackColorEvenRows = My.Settings.RowColor2
            End With
        Else
            With iGridLibrary
                .BackColorOddRows = Nothing
                .BackColorEvenRows = Nothing
            End With
        End If

    End Sub
    ''' <summary>
    ''' Builds the grid font from the registry, with Tahoma 9 regular as the defaults. The stored
    ''' size and bold strings convert implicitly to Integer and Boolean.
    ''' </summary>
    Private Sub ProcessFont1()
        '------------------------------------------------------
        'Prepare fonts for the iGridLibrary and related fonts
        '------------------------------------------------------
        Dim iFont As Font
        Dim sFontName As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, _
                                              "SOFTWARE\SYMEDOR\AMPS4\Fonts", _
                                              "Font1Name", "Tahoma")
        Dim iFontSize As Integer = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, _
                                              "SOFTWARE\SYMEDOR\AMPS4\Fonts", _
                                              "Font1Size", "9")
        Dim iBold As Boolean = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, _
                                              "SOFTWARE\SYMEDOR\AMPS4\Fonts", _
                                              "Font1Bold", "False")

        Dim iBoldStyle As FontStyle = FontStyle.Regular
        If iBold Then iBoldStyle = FontStyle.Bold

        ' When the font cannot be constructed, Tahoma 9 regular is used instead.
        Try
            iFont = New Font(sFontName, iFontSize, iBoldStyle)
        Catch ex As Exception
            iFont = New Font("Tahoma", 9, FontStyle.Regular)
        End Try
        iGridLibrary.Font = iFont
        FixGridFont(iGridLibrary)

    End Sub

#End Region
#Region "   mnuVIEW Toolbars"
    Private Sub mnuViewTool0_Click(sender As Object, e As EventArgs) Handles mnuViewTool0.Click
        My.Settings.myToolBar = 0
        DoFixupToolbar()
    End Sub
    Private Sub mnuViewTool1_Click(sender As Object, e As EventArgs) Handles mnuViewTool1.Click
        My.Settings.myToolBar = 1
        DoFixupToolbar()
    End Sub
    Private Sub mnuViewTool2_Click(sender As Object, e As EventArgs) Handles mnuViewTool2.Click
        My.Settings.myToolBar = 2
        DoFixupToolbar()
    End Sub
    ''' <summary>
    ''' Applies the saved toolbar style. Style 1 and style 2 both show images only, and style 2 also
    ''' hides the toolbar. Style 0 and any other value show image and text; a value outside 0 to 2
    ''' leaves no menu item checked.
    ''' </summary>
    Private Sub DoFixupToolbar()
        Dim iDispStyle As ToolStripItemDisplayStyle
        Dim iStyle As Integer = My.Settings.myToolBar
        mnuViewTool0.Checked = (iStyle = 0)
        mnuViewTool1.Checked = (iStyle = 1)
        mnuViewTool2.Checked = (iStyle = 2)
        Select Case iStyle
            Case 1 : iDispStyle = ToolStripItemDisplayStyle.Image
            Case 2 : iDispStyle = ToolStripItemDisplayStyle.Image
            Case Else : iDispStyle = ToolStripItemDisplayStyle.ImageAndText
        End Select
        btnPlay.DisplayStyle = iDispStyle
        btnEdit.DisplayStyle = iDispStyle
        btnDetails.DisplayStyle = iDispStyle
        btnFilterSet.DisplayStyle = iDispStyle
        btnFilterClear.DisplayStyle = iDispStyle
        btnSideShow.DisplayStyle = iDispStyle
        btnSideHide.DisplayStyle = iDispStyle

        If iStyle = 2 Then
            ToolStrip1.Visible = False
        Else
            ToolStrip1.Visible = True
        End If
    End Sub
#End Region
End Class
