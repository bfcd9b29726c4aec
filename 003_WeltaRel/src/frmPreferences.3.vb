' Presents a preferences form in which a category grid on the left sits beside a stack of
' same-sized panels, only one of which is visible at a time. On load, the form colours its grids,
' lays the panels out over a placeholder, builds the category list and shows the Display panel. It
' then reads startup options from the registry into check boxes and fills two sample grids used
' for font and field previews. SaveValues writes the check boxes and the scroll-alpha slider back
' under the same registry key. It stores the row colours and the custom-colour choice in
' application settings. Closing the form stops the clock timer.
Partial Public Class frmPreferences
		Inherits System.Windows.Forms.Form

	Private Sub frmCustDisplay_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Stops the clock timer when the form closes so that it no longer ticks.
		tmrClock.Enabled = False
	End Sub

	''' <summary>
	''' Stacks every content panel exactly over the hidden pnlBlank placeholder, using its width and
	''' left/top but taking the height from the category grid. This must run before ShowPanel,
	''' because ShowPanel only toggles visibility and assumes the panels already overlap.
	''' </summary>
	Private Sub PreparePanels()
		pnlBlank.Visible = False
		Dim iWidth As Integer = pnlBlank.Width
		Dim iHeight As Integer = iGridPrefs.Height
		Dim Sz As Size = New Size(iWidth, iHeight)
		pnlDisplay.Size = Sz
		pnlFonts.Size = Sz
		pnlAudioEditor.Size = Sz
		pnlAutoComplete.Size = Sz
		pnlAudioPlayer.Size = Sz
		pnlAdvanced.Size = Sz

		pnlDisplay.Top = pnlBlank.Top
		pnlFonts.Top = pnlBlank.Top
		pnlAutoComplete.Top = pnlBlank.Top
		pnlAudioEditor.Top = pnlBlank.Top
		pnlAudioPlayer.Top = pnlBlank.Top
		pnlAdvanced.Top = pnlBlank.Top

		pnlDisplay.Left = pnlBlank.Left
		pnlFonts.Left = pnlBlank.Left
		pnlAutoComplete.Left = pnlBlank.Left
		pnlAudioEditor.Left = pnlBlank.Left
		pnlAudioPlayer.Left = pnlBlank.Left
		pnlAdvanced.Left = pnlBlank.Left
	End Sub

	''' <summary>
	''' Makes the named panel visible and hides each of the others, so at most one panel shows. The
	''' argument must match one of the six literal labels exactly, for example "Audio Player". Any
	''' other string, including an empty one, matches no Case and leaves all six panels hidden.
	''' </summary>
	Private Sub ShowPanel(ByVal sVisiblePanel As String)
		Select Case sVisiblePanel
			Case "Display"
				pnlDisplay.Visible = True
			Case "Fonts"
				pnlFonts.Visible = True
			Case "Audio Editor"
				pnlAudioEditor.Visible = True
			Case "Audio Player"
				pnlAudioPlayer.Visible = True
			Case "AutoComplete"
				pnlAutoComplete.Visible = True
			Case "Advanced"
				pnlAdvanced.Visible = True
		End Select

		If sVisiblePanel <> "Display" Then pnlDisplay.Visible = False
		If sVisiblePanel <> "Fonts" Then pnlFonts.Visible = False
		If sVisiblePanel <> "AutoComplete" Then pnlAutoComplete.Visible = False

		If sVisiblePanel <> "Audio Editor" Then pnlAudioEditor.Visible = False
		If sVisiblePanel <> "Audio Player" Then pnlAudioPlayer.Visible = False
		If sVisiblePanel <> "Advanced" Then pnlAdvanced.Visible = False
	End Sub

	''' <summary>
	''' Builds the two-column category list: column 0 holds a 40-pixel fixed-width icon, and column
	''' 1 holds the label. Each label is the same string that ShowPanel switches on, so the row text
	''' can be passed straight to it. Rows appear in the order Display, Fonts, AutoComplete, Audio
	''' Player, Audio Editor, Advanced.
	''' </summary>
	Private Sub PreparePrefGrid()
		With iGridPrefs
			.Cols.AddRange(2)
			.DefaultRow.Height = 38
			.RowMode = True

			.ReadOnly = True
			.FocusRect = False

			.Cols(0).CellStyle.ImageAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleCenter
			.Cols(0).Width = 40
			.Cols(0).AllowSizing = False
			.Cols(1).CellStyle.TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleLeft
			.AutoResizeCols = True
			.Header.Visible = False
			.GridLines.Mode = TenTec.Windows.iGridLib.iGGridLinesMode.None
		End With

		With iGridPrefs.Rows.Add
			.Cells(0).ImageIndex = 0
			.Cells(0).Flags = CType(4, TenTec.Windows.iGridLib.iGCellFlags)
			.Cells(1).Value = "Display"
			.RowTextCell.Value = "Display"
		End With

		With iGridPrefs.Rows.Add
			.Cells(0).ImageIndex = 1
			.Cells(0).Flags = CType(4, TenTec.Windows.iGridLib.iGCellFlags)
			.Cells(1).Value = "Fonts"
			.RowTextCell.Value = "Fonts"
		End With

		With iGridPrefs.Rows.Add
			.Cells(0).ImageIndex = 10
			.Cells(0).Flags = CType(4, TenTec.Windows.iGridLib.iGCellFlags)
			.Cells(1).Value = "AutoComplete"
			.RowTextCell.Value = "AutoComplete"
		End With

		With iGridPrefs.Rows.Add
			.Cells(0).ImageIndex = 9
			.Cells(0).Flags = CType(4, TenTec.Windows.iGridLib.iGCellFlags)
			.Cells(1).Value = "Audio Player"
			.RowTextCell.Value = "Audio Player"
		End With
		With iGridPrefs.Rows.Add
			.Cells(0).ImageIndex = 6
			.Cells(0).Flags = CType(4, TenTec.Windows.iGridLib.iGCellFlags)
			.Cells(1).Value = "Audio Editor"
			.RowTextCell.Value = "Audio Editor"
		End With
		With iGridPrefs.Rows.Add
			.Cells(0).ImageIndex = 7
			.Cells(0).Flags = CType(4, TenTec.Windows.iGridLib.iGCellFlags)
			.Cells(1).Value = "Advanced"
			.RowTextCell.Value = "Advanced"
		End With
		iGridPrefs.PerformAction(CType(6, TenTec.Windows.iGridLib.iGActions))

	End Sub

	'Handles frmPreferences.Load.
	Private Sub frmPreferences_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Colours are applied first, and the panels are placed before the first ShowPanel call.
		' Registry values are loaded before the tab and panel preparation routines run, and
		' CheckSetLanguage is called both before and after that preparation.
		DoSetHighlight()
		PreparePanels()
		PreparePrefGrid()
		ShowPanel("Display")
		CheckSetLanguage()
		LoadValues()

		TabsPrepareStartup()
		TabsPrepare(0)
		PrepareAutoComplete()
		PrepareAudioEditor()
		PrepareAudioPlayer()
		PrepareAdvanced()
		CheckSetLanguage()

		' bLoading is cleared only after every preparation step has run.
		bLoading = False

		' The slider is set from modTasks.GetScrollAlpha after loading has finished, and
		' SaveValues later writes this slider value to ScrollAlpha.
		sliderAlpha.Value = modTasks.GetScrollAlpha()

	End Sub

	''' <summary>
	''' Uses the system highlight colour for selected rows in all three grids, whether or not they
	''' have focus. When bUseAMPSHighlight is set, the same RGB is kept at alpha 100 of 255, which
	''' gives a translucent selection.
	''' </summary>
	Private Sub DoSetHighlight()
        Dim ItemColor As System.Drawing.Color = System.Drawing.SystemColors.Highlight
		If modCommon.bUseAMPSHighlight Then ItemColor = System.Drawing.Color.FromArgb(100, ItemColor.R, ItemColor.G, ItemColor.B)

		With iGridPrefs
			.SelRowsBackColor = ItemColor
			.SelRowsForeColor = System.Drawing.SystemColors.HighlightText

			.SelRowsBackColorNoFocus = ItemColor
			.SelRowsForeColorNoFocus = System.Drawing.SystemColors.HighlightText
		End With

		With iGridSample
			.SelRowsBackColor = ItemColor
			.SelRowsForeColor = System.Drawing.SystemColors.HighlightText
			.SelRowsBackColorNoFocus = ItemColor
			.SelRowsForeColorNoFocus = System.Drawing.SystemColors.HighlightText
		End With

		With IGridFields
			.SelRowsBackColor = ItemColor
			.SelRowsForeColor = System.Drawing.SystemColors.HighlightText
			.SelRowsBackColorNoFocus = ItemColor
			.SelRowsForeColorNoFocus = System.Drawing.SystemColors.HighlightText
		End With

	End Sub
	''' <summary>
	''' Reads three options from HKLM, passing "1" as the fourth argument to fnGetRegKey. CBool
	''' turns the stored "1" or "0" strings into True or False for the matching check box.
	''' </summary>
	Private Sub LoadValues()
		Dim bRet As Boolean
		bRet = CBool(fnGetRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "MaxWindow", "1"))
		chkMaximize.Checked = bRet
		bRet = CBool(fnGetRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "Splash", "1"))
		chkSplashScreen.Checked = bRet
		bRet = CBool(fnGetRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "HelpMM", "1"))
		chkHelpMediaMngr.Checked = bRet

	End Sub
	''' <summary>
	''' Marks the preferences as changed on every call, even when nothing was altered. Each check
	''' box is written as "1" or "0", which mirrors the format that LoadValues reads.
	''' </summary>
	Private Sub SaveValues()
		bDirty = True

		If chkMaximize.Checked Then
			fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "MaxWindow", "1")
		Else
			fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "MaxWindow", "0")
		End If

		If chkSplashScreen.Checked Then
			fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "Splash", "1")
		Else
			fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "Splash", "0")
		End If
		If chkHelpMediaMngr.Checked Then
			fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "HelpMM", "1")
		Else
			fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "HelpMM", "0")
		End If
		fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "ScrollAlpha", CStr(sliderAlpha.Value))

		' Row colours and the custom-colour flag go to application settings rather than the
		' registry. They persist only through the My.Settings.Save call below.
		My.Settings.RowColor1 = Me.UltraColorPicker1.Color
		My.Settings.RowColor2 = Me.UltraColorPicker2.Color
		If rbCustomColor.Checked = True Then
			My.Settings.bCustomRowColor = True
		Else
			My.Settings.bCustomRowColor = False
		End If
		My.Settings.Save()

	End Sub

	''' <summary>
	''' For right-to-left languages, tabs move to the top right and the font drop-down buttons move
	''' to the left. The False branch only puts the drop-down buttons back on the right and leaves
	''' tab orientation untouched.
	''' </summary>
	Private Sub CheckSetLanguage()
		Select Case bRTL
			Case True
				uTabDisplay.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
				uTabFonts.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
				uTabAudioEditor.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
				uTabAudioPlayer.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
				uTabAdvanced.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
				uTabFonts.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopRight
				uFont1.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
				uFont3.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
				uFont4.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Left
			Case False
				uFont1.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
				uFont3.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
				uFont4.DropDownButtonAlignment = Infragistics.Win.ButtonAlignment.Right
		End Select

	End Sub


	Private Sub TabsPrepareStartup()
		' Setup Sample Grid 
		With iGridSample
			.FocusRect = False
			.ReadOnly = False
			' Two rows and columns are added first only so GetPreferredRowHeight has content to
			' measure. They are then cleared, and the grid is rebuilt with one column and ten
			' sample rows.
			.Rows.AddRange(2)
			.Cols.AddRange(2)
			.DefaultRow.Height = .GetPreferredRowHeight(True, True)

			.Rows.Clear()
			.Cols.Clear()
			.Cols.Add()
			.Rows.AddRange(10)
			.Cols(0).Text = "Title"

			' Cells are addressed as (row, column). The sample text mixes short and long letter
			' runs with digits, and AutoWidth then fits the column to the longest line.
			.Cells(0, 0).Value = "Letters AaEeIiOoUu"
			.Cells(1, 0).Value = "Letters AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
			.Cells(2, 0).Value = "Numbers 1234567890123456789012345678901234567890"
			.Cells(3, 0).Value = "Letters AaEeIiOoUu"
			.Cells(4, 0).Value = "Letters AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
			.Cells(5, 0).Value = "Numbers 1234567890123456789012345678901234567890"
			.Cells(6, 0).Value = "Letters AaEeIiOoUu"
			.Cells(7, 0).Value = "Letters AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
			.Cells(8, 0).Value = "Numbers 1234567890123456789012345678901234567890"
			.Cells(9, 0).Value = "Letters AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
			.Cols(0).AutoWidth()
		End With
		

		With IGridFields
			.Header.Visible = False
			.FocusRect = False
			.ReadOnly = False
			' The Name column holds the field labels and is excluded from selection and from
			' moving or resizing. The Value column holds editable sample text.
			Dim icol As TenTec.Windows.iGridLib.iGCol = .Cols.Add("Name", "Name")
			icol.CellStyle.ReadOnly = CType(0, TenTec.Windows.iGridLib.iGBool)
			icol.IncludeInSelect = False
			icol.AllowSizing = False
			icol.AllowMoving = False
			icol.Visible = True

			Dim itcol As TenTec.Windows.iGridLib.iGCol = .Cols.Add("Value", "Value")
			itcol.CellStyle.SingleClickEdit = CType(0, TenTec.Windows.iGridLib.iGBool)
			itcol.AllowMoving = False
			itcol.Visible = True
			.Rows.AddRange(3)

			.Cells(0, 0).Value = "Letters"
			.Cells(0, 1).Value = "AaEeIiOoUu"

			.Cells(1, 0).Value = "Letters"
			.Cells(1, 1).Value = "AaBbSsTtXxYy"
			.Cells(2, 0).Value = "Numbers"
            .Cells(2, 1).Value = "1234567890"
            ' Auto-resize is switched off while the Name column is sized, first to 90 and then
            ' auto-fitted to its content, and is switched back on afterwards.
            .AutoResizeCols = False
            With .Cols("name")
                .Width = 90
                .AutoWidth()
            End With
            .AutoResizeCols = True

        End With

	End Sub

End Class
