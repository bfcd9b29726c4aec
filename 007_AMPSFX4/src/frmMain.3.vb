' Builds and drives the main form's sound-effect board, with the grid iGridFX holding each track's
' data. LoadSkeleton fills the grid with 1000 rows, one per bank, section and track digit, so a
' three-digit ID such as "347" is also its row index. Bank and section clicks update iCurrentBank
' and iCurrentSection and redraw the selector captions from grid cells. LoadTracks then copies
' that section's ten rows into the track labels and pictures. Digit keys and RequestPlay read a
' row's settings, start its sound and store the sound number back in the row. PrepareGrid must run
' before LoadSkeleton, and LoadSkeleton before anything reads cells by row index.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports SharpLibrary2015

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
#Region " Local Variables"


#End Region

#Region " iGrid Prep"


	''' <summary>
	''' Rebuilds the grid's columns from nothing, clearing any rows first. The column keys set here
	''' are the names every other method passes to Cells(row, key), so renaming one breaks those
	''' lookups.
	''' </summary>
	Private Sub PrepareGrid()

		With Me.iGridFX
			.SuspendLayout()
			.Rows.Clear()
			.Cols.Clear()
			.Appearance = TenTec.Windows.iGridLib.iGControlPaintAppearance.Office2003
			.UseXPStyles = False
			.Header.AllowPress = False
			.Header.Visible = False
			.ScrollBarSettings.Appearance = TenTec.Windows.iGridLib.iGControlPaintAppearance.Office2003
			.FocusRect = False


			' Two temporary rows and columns give GetPreferredRowHeight a real row to measure for
			' the current style. They are removed again before the real columns are added, and
			' only the measured height survives in DefaultRow.
			.Rows.AddRange(2)
			.Cols.AddRange(2)
			.DefaultRow.Height = .GetPreferredRowHeight(True, True)

			.Rows.Clear()
			.Cols.Clear()
			.ResumeLayout()
		End With

		' Row mode with read-only cells makes the grid select whole rows and blocks in-place
		' edits, so cell values change only through code.
		With Me.iGridFX
			.RowMode = True
			.ReadOnly = True
			.FocusRect = False

			.GridLines.Mode = TenTec.Windows.iGridLib.iGGridLinesMode.Horizontal
			.GridLines.Horizontal.Color = Color.DarkGray

		End With

		'ID - used to identify the track (Bank-Section-Track)
		Dim iCol As TenTec.Windows.iGridLib.iGCol
		' Only Name and Status are visible columns; the others hold per-track data that other
		' methods read by key.
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "ID"
		iCol.Text = "ID"
		iCol.AllowSizing = False
		iCol.AllowMoving = False
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 35
		iCol.IncludeInSelect = False
		iCol.Visible = False

		'SoundNumb - holds the sound number of the playing instance
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "SoundNumb"
		iCol.Text = "SoundNumb"
		iCol.AllowSizing = False
		iCol.AllowMoving = False
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 35
		iCol.IncludeInSelect = False
		iCol.Visible = False

		'Bank
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Bank"
		iCol.Text = "Bank"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 20
		iCol.Visible = False

		'Section
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Section"
		iCol.Text = "Section"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 20
		iCol.Visible = False

		'Name
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Name"
		iCol.Text = "Name"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 150
		iCol.Visible = True

		'Comment
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Comment"
		iCol.Text = "Comment"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 50
		iCol.Visible = False

		'Graphic
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Graphic"
		iCol.Text = "Graphic"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 50
		iCol.Visible = False

		'Status
		iCol = Me.iGridFX.Cols.Add()
		' RequestPlay writes this cell when a sound starts, beginning at "0:00".
		iCol.Key = "Status"
		iCol.Text = "Status"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 40
		iCol.CellStyle.TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleRight
		iCol.CellStyle.ForeColor = System.Drawing.Color.Yellow
		iCol.Visible = True

		'Full Path
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "FullPath"
		iCol.Text = "FullPath"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 200
		iCol.Visible = False

		'Length
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Length"
		iCol.Text = "Length"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 50
		iCol.Visible = False

		'Volume
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Volume"
		iCol.Text = "Vol"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 25
		iCol.Visible = False

		'Speed
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Speed"
		iCol.Text = "Speed"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 25
		iCol.Visible = False

		'Pitch
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Pitch"
		iCol.Text = "Pitch"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 25
		iCol.Visible = False

		'Looping Sound
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Loop"
		iCol.Text = "Loop"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 50
		iCol.Visible = False

		'Loop Start
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "LoopStart"
		iCol.Text = "LoopStart"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 50
		iCol.Visible = False

		'Ready
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Ready"
		iCol.Text = "Ready"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 20
		iCol.Visible = False

		'VisualLength
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "VisualLength"
		iCol.Text = "VisualLength"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 20
		iCol.Visible = False

		'Dirty
		iCol = Me.iGridFX.Cols.Add()
		iCol.Key = "Dirty"
		iCol.Text = "Dirty"
		iCol.SortType = TenTec.Windows.iGridLib.iGSortType.None
		iCol.Width = 20
		iCol.Visible = False

		Me.iGridFX.AutoResizeCols = True
		Me.iGridFX.AutoResizeCols = False
		Me.iGridFX.ScrollBarSettings.Opacity = 0.2
		Me.iGridFX.HScrollBar.Visibility = TenTec.Windows.iGridLib.iGScrollBarVisibility.Never

	End Sub

	''' <summary>
	''' Adds exactly 1000 rows in bank, section, track order, so a row's index equals its three
	''' digits read as a number. Bank 3, section 4, track 7 gives key "347", the 348th row added, at
	''' index 347. LoadTracks, SetBank, SetSection, CatchKey and RequestPlay all depend on this, so
	''' rows must not be sorted, inserted or removed.
	''' </summary>
	Private Sub LoadSkeleton()
		Me.iGridFX.SuspendLayout()
		For iBank As Integer = 0 To 9
			For iSection As Integer = 0 To 9
				For iTrack As Integer = 0 To 9

					' Joins three single digits as text. In bank 0 the key keeps its leading
					' zeros, such as "007", while Val of it still gives row 7.
					Dim sKey As String = iBank & iSection & iTrack
					Dim oRow As TenTec.Windows.iGridLib.iGRow = Me.iGridFX.Rows.Add
					oRow.Cells("ID").Value = sKey
					oRow.Cells("SoundNumb").Value = 0
					oRow.Cells("Name").Value = sKey
					oRow.Cells("Comment").Value = ""
					oRow.Cells("Graphic").Value = ""
					oRow.Cells("Bank").Value = iBank
					oRow.Cells("Bank").TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleCenter
					oRow.Cells("Section").Value = iSection
					oRow.Cells("Section").TextAlign = TenTec.Windows.iGridLib.iGContentAlignment.MiddleCenter
					' Default playback values; RequestPlay reads volume, speed and pitch back from
					' these cells and passes them to PlayFile.
					oRow.Cells("Volume").Value = 100
					oRow.Cells("Speed").Value = 100
					oRow.Cells("Pitch").Value = 1000
					oRow.Cells("Loop").Value = 0
					' Ready 0 makes RequestPlay ignore the track and makes LoadTracks draw it in
					' grey until real data sets Ready to 1.
					oRow.Cells("Ready").Value = 0
					oRow.Cells("VisualLength").Value = modCommon.PlayTimeFormat(0)
					oRow.Cells("Dirty").Value = 0
					' Rows start hidden; RequestPlay makes a row visible once its sound starts.
					oRow.Visible = False
					oRow = Nothing
				Next iTrack
			Next iSection
		Next iBank

		With Me.iGridFX
			.Cols("ID").AutoWidth()
			.Cols("Bank").AutoWidth()
			.Cols("Section").AutoWidth()
			.Cols("Loop").AutoWidth()
		End With
		Me.iGridFX.ResumeLayout()

	End Sub

	Private Sub FocusGrid()
		'This function is used to - restore focus to the Grid
		Me.iGridFX.Focus()

	End Sub

	''' <summary>
	''' Shared handler for the ten bank buttons, each carrying its bank digit in Tag. SetSection
	''' runs after SetBank because the section captions are read from rows of the newly chosen bank.
	''' LoadTracks then shows the current section of that bank.
	''' </summary>
	Private Sub ClickBank(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bank0.Click, Bank1.Click, Bank2.Click, Bank3.Click, Bank4.Click, Bank5.Click, Bank6.Click, Bank7.Click, Bank8.Click, Bank9.Click
		Dim oTemp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
		oTemp = DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor)

		Me.iCurrentBank = oTemp.Tag

		Me.SetBank()
		Me.SetSection()
		Me.FocusGrid()

		Me.LoadTracks(iCurrentBank, iCurrentSection)

	End Sub

	Private Sub SetBank()
		Dim oCheck As Infragistics.Win.UltraWinEditors.UltraCheckEditor

		' Every control in panelBank must be an UltraCheckEditor, because the loop variable has
		' that type and any other control fails the cast.
		For Each oCheck In Me.panelBank.Controls


			' With Option Strict Off the Tag is compared loosely with the integer bank, so a Tag
			' holding the digit as text still matches.
			If oCheck.Tag = Me.iCurrentBank Then
				oCheck.Checked = True
			Else
				oCheck.Checked = False
			End If

			' The caption comes from the Bank cell of the bank's first row: Tag 4 reads row 400.
			oCheck.Text = Me.iGridFX.Cells(Integer.Parse(oCheck.Tag) * 100, "Bank").Value

		Next
	End Sub

	''' <summary>
	''' Handler for the ten section buttons. Only the section changes, so the bank captions are not
	''' redrawn.
	''' </summary>
	Private Sub Clicksection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Section0.Click, Section1.Click, Section2.Click, Section3.Click, Section4.Click, Section5.Click, Section6.Click, Section7.Click, Section8.Click, Section9.Click
		Dim oTemp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
		oTemp = DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor)

		Me.iCurrentSection = oTemp.Tag


		Me.SetSection()
		Me.FocusGrid()

		Me.LoadTracks(iCurrentBank, iCurrentSection)
	End Sub

	Private Sub SetSection()
		Dim oCheck As Infragistics.Win.UltraWinEditors.UltraCheckEditor

		For Each oCheck In Me.panelSection.Controls


			If oCheck.Tag = Me.iCurrentSection Then
				oCheck.Checked = True
			Else
				oCheck.Checked = False
			End If

			' Reads the first row of each section within the current bank. With bank 2 and Tag 5
			' this is row 250, and its Section cell gives the caption.
			oCheck.Text = Me.iGridFX.Cells((Me.iCurrentBank * 100) + (Integer.Parse(oCheck.Tag) * 10), "Section").Value

		Next
	End Sub

	''' <summary>
	''' Fills the ten fixed label and picture sets from rows Bank*100 + Section*10 + 0 to 9, then
	''' calls RefreshTrackButtons and RefreshTrackTimers.
	''' </summary>
	Private Sub LoadTracks(ByVal Bank As Integer, ByVal Section As Integer)
		'Loads in the Tracks into the visual panels
		Dim sTrack As String
		Dim sComment As String
		Dim sTime As String
		Dim sGraphic As String
		Dim sEnds As String = ""
		Dim bReady As Boolean = False

		Dim iRow As Integer


		For i As Integer = 0 To 9
			' Bank and Section must be single digits here. Bank 2, section 5 and track 3 build
			' "253", which Val turns into row 253; a two-digit bank would point at the wrong row.
			iRow = Val(Bank & Section & i)
			sTrack = Me.iGridFX.Cells(iRow, "Name").Text
			sComment = Me.iGridFX.Cells(iRow, "Comment").Text
			sGraphic = Me.iGridFX.Cells(iRow, "Graphic").Text
			' The time label is blanked on every reload, whatever was shown before.
			sTime = ""
			sEnds = Me.iGridFX.Cells(iRow, "VisualLength").Text
			bReady = False
			' The Ready cell must hold numeric text for CDbl. LoadSkeleton stores 0, and only the
			' value 1 counts as ready.
			If CDbl(Me.iGridFX.Cells(iRow, "Ready").Text) = 1 Then
				bReady = True
			End If

			' Each case fills one track's panel; the same ready flag picks the colour of both
			' title and comment.
			Select Case i
				Case 0 : Me.lblTrack0.Text = sTrack : Me.lblComments0.Text = sComment : Me.lblTime0.Text = sTime : Me.lblEnds0.Text = sEnds : Me.SetPicture(Me.pbTrack0, sGraphic) : Me.lblTrack0.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments0.ForeColor = Me.GetCommentColor(bReady)
				Case 1 : Me.lblTrack1.Text = sTrack : Me.lblComments1.Text = sComment : Me.lblTime1.Text = sTime : Me.lblEnds1.Text = sEnds : Me.SetPicture(Me.pbTrack1, sGraphic) : Me.lblTrack1.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments1.ForeColor = Me.GetCommentColor(bReady)
				Case 2 : Me.lblTrack2.Text = sTrack : Me.lblComments2.Text = sComment : Me.lblTime2.Text = sTime : Me.lblEnds2.Text = sEnds : Me.SetPicture(Me.pbTrack2, sGraphic) : Me.lblTrack2.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments2.ForeColor = Me.GetCommentColor(bReady)
				Case 3 : Me.lblTrack3.Text = sTrack : Me.lblComments3.Text = sComment : Me.lblTime3.Text = sTime : Me.lblEnds3.Text = sEnds : Me.SetPicture(Me.pbTrack3, sGraphic) : Me.lblTrack3.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments3.ForeColor = Me.GetCommentColor(bReady)
				Case 4 : Me.lblTrack4.Text = sTrack : Me.lblComments4.Text = sComment : Me.lblTime4.Text = sTime : Me.lblEnds4.Text = sEnds : Me.SetPicture(Me.pbTrack4, sGraphic) : Me.lblTrack4.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments4.ForeColor = Me.GetCommentColor(bReady)
				Case 5 : Me.lblTrack5.Text = sTrack : Me.lblComments5.Text = sComment : Me.lblTime5.Text = sTime : Me.lblEnds5.Text = sEnds : Me.SetPicture(Me.pbTrack5, sGraphic) : Me.lblTrack5.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments5.ForeColor = Me.GetCommentColor(bReady)
				Case 6 : Me.lblTrack6.Text = sTrack : Me.lblComments6.Text = sComment : Me.lblTime6.Text = sTime : Me.lblEnds6.Text = sEnds : Me.SetPicture(Me.pbTrack6, sGraphic) : Me.lblTrack6.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments6.ForeColor = Me.GetCommentColor(bReady)
				Case 7 : Me.lblTrack7.Text = sTrack : Me.lblComments7.Text = sComment : Me.lblTime7.Text = sTime : Me.lblEnds7.Text = sEnds : Me.SetPicture(Me.pbTrack7, sGraphic) : Me.lblTrack7.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments7.ForeColor = Me.GetCommentColor(bReady)
				Case 8 : Me.lblTrack8.Text = sTrack : Me.lblComments8.Text = sComment : Me.lblTime8.Text = sTime : Me.lblEnds8.Text = sEnds : Me.SetPicture(Me.pbTrack8, sGraphic) : Me.lblTrack8.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments8.ForeColor = Me.GetCommentColor(bReady)
				Case 9 : Me.lblTrack9.Text = sTrack : Me.lblComments9.Text = sComment : Me.lblTime9.Text = sTime : Me.lblEnds9.Text = sEnds : Me.SetPicture(Me.pbTrack9, sGraphic) : Me.lblTrack9.ForeColor = Me.GetTitleColor(bReady) : Me.lblComments9.ForeColor = Me.GetCommentColor(bReady)
			End Select

		Next i

		Me.RefreshTrackButtons()
		Me.RefreshTrackTimers()
	End Sub


	''' <summary>
	''' Detaches and disposes the previous image first, so every call releases the old image and its
	''' file, even when the new path is empty, missing or fails to load. A relative name, as used in
	''' DoMockUpData, resolves against the process's current directory.
	''' </summary>
	Private Sub SetPicture(ByVal pb As System.Windows.Forms.PictureBox, ByVal sGraphic As String)
		Dim oOld As System.Drawing.Image = pb.Image
		pb.Image = Nothing
		If oOld IsNot Nothing Then oOld.Dispose()
		If sGraphic = "" Then Exit Sub
		Dim sPath As String
		sPath = sGraphic

		If Not System.IO.File.Exists(sPath) Then Exit Sub

		Try
			' Image.FromFile keeps the file locked while the image is in use. If loading fails,
			' the box is left empty.
			pb.Image = System.Drawing.Image.FromFile(sPath)
		Catch ex As Exception
			'Do nothing
		End Try

	End Sub

#End Region

#Region "RTL"
	''' <summary>
	''' Flips bRTL and redraws the layout; DoShutDown saves the flag as RTL.
	''' </summary>
	Private Sub mnuWindowRTL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindowRTL.Click
		If bRTL = True Then
			bRTL = False
			Me.DrawRTL()
		Else
			bRTL = True
			Me.DrawRTL()
		End If
	End Sub

	''' <summary>
	''' Sets the form's RightToLeft and the menu tick from bRTL. It then moves the labels by hand,
	''' putting title and comment labels on one side of each track panel and time and end labels on
	''' the other.
	''' </summary>
	Private Sub DrawRTL()
		If bRTL = False Then
			Me.mnuWindowRTL.Checked = bRTL
			Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Else
			Me.mnuWindowRTL.Checked = bRTL
			Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		End If


		Dim lLeft As Integer = 0
		Dim lRight As Integer = 0
		Select Case bRTL
			Case False
				lLeft = 0
				' Track 0's panel and labels stand in for all ten, so every track panel must share
				' their widths. With a 300-pixel panel and a 60-pixel end label, time and end
				' labels go to x = 240 in left-to-right mode. In right-to-left mode they go to 0,
				' and titles move to the panel width minus the title width.
				lRight = Me.pnlTrack0.Width - Me.lblEnds0.Width
			Case True
				lLeft = Me.pnlTrack0.Width - Me.lblTrack0.Width
				lRight = 0
		End Select

		'Set lLeft
		Me.lblTrack0.Left = lLeft
		Me.lblTrack1.Left = lLeft
		Me.lblTrack2.Left = lLeft
		Me.lblTrack3.Left = lLeft
		Me.lblTrack4.Left = lLeft
		Me.lblTrack5.Left = lLeft
		Me.lblTrack6.Left = lLeft
		Me.lblTrack7.Left = lLeft
		Me.lblTrack8.Left = lLeft
		Me.lblTrack9.Left = lLeft

		Me.lblComments0.Left = lLeft
		Me.lblComments1.Left = lLeft
		Me.lblComments2.Left = lLeft
		Me.lblComments3.Left = lLeft
		Me.lblComments4.Left = lLeft
		Me.lblComments5.Left = lLeft
		Me.lblComments6.Left = lLeft
		Me.lblComments7.Left = lLeft
		Me.lblComments8.Left = lLeft
		Me.lblComments9.Left = lLeft


		'Set lRight
		Me.lblTime0.Left = lRight
		Me.lblTime1.Left = lRight
		Me.lblTime2.Left = lRight
		Me.lblTime3.Left = lRight
		Me.lblTime4.Left = lRight
		Me.lblTime5.Left = lRight
		Me.lblTime6.Left = lRight
		Me.lblTime7.Left = lRight
		Me.lblTime8.Left = lRight
		Me.lblTime9.Left = lRight

		Me.lblEnds0.Left = lRight
		Me.lblEnds1.Left = lRight
		Me.lblEnds2.Left = lRight
		Me.lblEnds3.Left = lRight
		Me.lblEnds4.Left = lRight
		Me.lblEnds5.Left = lRight
		Me.lblEnds6.Left = lRight
		Me.lblEnds7.Left = lRight
		Me.lblEnds8.Left = lRight
		Me.lblEnds9.Left = lRight
	End Sub

#End Region

#Region "Menu"


	''' <summary>
	''' Shows the about box modally with the same text direction as the main form. A form shown with
	''' ShowDialog is not disposed when it closes, so Dispose is called explicitly afterwards.
	''' </summary>
	Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click

		Dim oAbout As New frmAbout

		oAbout.TopMost = True
		If bRTL Then
			oAbout.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		End If
		oAbout.ShowDialog()

		oAbout.Dispose()


	End Sub

#End Region

#Region "START/END"


	''' <summary>
	''' Opens the audio engine on the configured device and output mode and logs each choice through
	''' HistoryEvent. The outcome goes into bAudioReady, which DoShutDown checks before calling
	''' SoundKill.
	''' </summary>
	Public Sub StartOCX()

		Dim bReady As Boolean = False

		bReady = axABAX1.CheckSecurity

		' Val turns a missing or non-numeric setting into 0, which selects device 0.
		Dim iDevice As Integer = Val(iniAmpsFX.GetSetting("Options/AudioDevice", "0"))
		Dim sNewDevice As String = axABAX1.GetDeviceDescription(iDevice)
		Dim sDevice As String

		' An empty description is treated as an invalid index. The device falls back to 0, and
		' that choice is written back to the settings so the next start uses it.
		If sNewDevice = "" Then
			HistoryEvent("Device error (" & iDevice & ")")
			HistoryEvent("Reset to Primary Sound Driver (0)")
			iniAmpsFX.SaveSetting("Options", "AudioDevice", "0")
			iDevice = 0
			sDevice = "Primary Sound Driver"
		Else
			sDevice = sNewDevice
		End If



		sNewDevice = iniAmpsFX.GetSetting("Options/AudioMode", "Mono")
		' Stereo passes 2 * 1024 as the second argument and every other mode passes 1 * 1024. Any
		' unrecognised mode text falls into Case Else and plays to both sides as Mono.
		Select Case sNewDevice
			Case "Stereo" : bReady = axABAX1.SoundInit(iDevice, 2 * 1024, 12) : myAudioMode = AudioMode.Stereo : HistoryEvent("Output Stereo (" & sDevice & ")")
			Case "MonoL" : bReady = axABAX1.SoundInit(iDevice, 1 * 1024, 12) : myAudioMode = AudioMode.MonoSplitLeft : HistoryEvent("Output to Left (" & sDevice & ")")
			Case "MonoR" : bReady = axABAX1.SoundInit(iDevice, 1 * 1024, 12) : myAudioMode = AudioMode.MonoSplitRight : HistoryEvent("Output to Right (" & sDevice & ")")
			Case Else : bReady = axABAX1.SoundInit(iDevice, 1 * 1024, 12) : myAudioMode = AudioMode.Mono : HistoryEvent("Output to L & R (" & sDevice & ")")
		End Select

		' bAudioReady ends up holding the SoundInit result for the chosen mode.
		bAudioReady = bReady

		If Not bAudioReady Then
			HistoryEvent("Audio Error")
		End If

	End Sub

	Public Sub StartOCXError()
		MsgBox("Audio engine could not start.", MsgBoxStyle.Critical, "Init Audio Failed")
	End Sub

#End Region

#Region "Exit"

	''' <summary>
	''' The Enabled check drops a tick still queued after DoShutDown disables the timer. dtShort
	''' holds the current time in the named "Medium Time" format.
	''' </summary>
	Private Sub tmrClock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClock.Tick
		If Not Me.tmrClock.Enabled Then Exit Sub

		dtNow = Now()
		dtShort = Format(dtNow, "Medium Time")
	End Sub

	''' <summary>
	''' Stops the clock, lets pending messages run, writes four option flags as "1" or "0", commits
	''' the settings and stops audio if it was started. It ends the program with End, so no code
	''' after that statement runs.
	''' </summary>
	Public Sub DoShutDown()
		Me.tmrClock.Enabled = False
		Application.DoEvents()

		Application.DoEvents()
		Application.DoEvents()

		'Configuration Options
		If bTopWindow Then
			iniAmpsFX.SaveSetting("Options", "OnTop", "1")
		Else
			iniAmpsFX.SaveSetting("Options", "OnTop", "0")
		End If

		If bRTL Then
			iniAmpsFX.SaveSetting("Options", "RTL", "1")
		Else
			iniAmpsFX.SaveSetting("Options", "RTL", "0")
		End If

		If bAllowTrackEdit Then
			iniAmpsFX.SaveSetting("Options", "TrackEdit", "1")
		Else
			iniAmpsFX.SaveSetting("Options", "TrackEdit", "0")
		End If

		If Me.bAllowTrackDrag Then
			iniAmpsFX.SaveSetting("Options", "TrackDrag", "1")
		Else
			iniAmpsFX.SaveSetting("Options", "TrackDrag", "0")
		End If

		' Commit must come before End, because End stops the program at once.
		iniAmpsFX.Commit()


		' SoundKill is called only when StartOCX reported a working engine.
		If bAudioReady Then axABAX1.SoundKill()

		Application.DoEvents()


		End
	End Sub

#End Region

#Region "MockUp"
	''' <summary>
	''' Puts sample tracks into bank 0, section 0, tracks 0, 5 and 7, which are rows 0, 5 and 7.
	''' Each is marked Ready so it plays and shows in colour. Track 0 is a looping sound and shows
	''' "LOOP" in place of a length.
	''' </summary>
	Private Sub DoMockUpData()

		With Me.iGridFX
			.Cells(0, "Name").Value = "Jet Engine"
			.Cells(0, "Comment").Value = "An airplane warming up"
			.Cells(0, "Graphic").Value = "airplane.png"
			.Cells(0, "Fullpath").Value = "c:\amps\fx\sounds\applause.mp3"
			.Cells(0, "Loop").Value = 1
			.Cells(0, "Length").Value = 14
			.Cells(0, "VisualLength").Value = "LOOP"
			.Cells(0, "Ready").Value = 1

			.Cells(5, "Name").Value = "Ring Ring"
			.Cells(5, "Comment").Value = "A very noisy alarm"
			.Cells(5, "Graphic").Value = "alarmclock.png"
			.Cells(5, "Fullpath").Value = "c:\amps\fx\sounds\Back In Time.mp3"
			.Cells(5, "Loop").Value = 0
			.Cells(5, "Length").Value = 6
			.Cells(5, "VisualLength").Value = modCommon.PlayTimeFormat(30)
			.Cells(5, "Ready").Value = 1

			.Cells(7, "Name").Value = "Footsteps"
			.Cells(7, "Comment").Value = "Steps in a long hallway"
			.Cells(7, "Graphic").Value = "step.png"
			.Cells(7, "Fullpath").Value = "c:\amps\fx\sounds\This is a dream.mp3"
			.Cells(7, "Loop").Value = 0
			.Cells(7, "Length").Value = 3
			.Cells(7, "VisualLength").Value = modCommon.PlayTimeFormat(12)
			.Cells(7, "Ready").Value = 1

		End With

	End Sub

#End Region


#Region "Misc Sub"
	''' <summary>
	''' Titles and comments share one rule: DodgerBlue for ready tracks and Gray for the rest.
	''' </summary>
	Private Function GetTitleColor(ByVal ready As Boolean) As System.Drawing.Color
		If ready Then
			Return Color.DodgerBlue
		End If
		Return Color.Gray
	End Function

	Private Function GetCommentColor(ByVal ready As Boolean) As System.Drawing.Color
		If ready Then
			Return Color.DodgerBlue
		End If
		Return Color.Gray
	End Function

#End Region


	Private Sub iGridHotList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub

	''' <summary>
	''' Maps a digit key to track 0 to 9 of the current bank and section. A plain digit plays the
	''' track and Ctrl plus a digit stops it; any other key leaves e.Handled unchanged and does
	''' nothing.
	''' </summary>
	Private Sub CatchKey(ByRef e As System.Windows.Forms.KeyEventArgs)
		Dim iTrack As Integer = -1
		' 48 to 57 are the top-row digit keys (Keys.D0 to D9), and 96 to 105 are the number pad
		' (NumPad0 to 9). Both sets map to the same track. KeyCode holds the key alone: under Mono
		' KeyValue also carries the Ctrl bit, so Ctrl+digit would match nothing.
		Select Case e.KeyCode
			Case 48, 96 : iTrack = 0 : e.Handled = True
			Case 49, 97 : iTrack = 1 : e.Handled = True
			Case 50, 98 : iTrack = 2 : e.Handled = True
			Case 51, 99 : iTrack = 3 : e.Handled = True
			Case 52, 100 : iTrack = 4 : e.Handled = True
			Case 53, 101 : iTrack = 5 : e.Handled = True
			Case 54, 102 : iTrack = 6 : e.Handled = True
			Case 55, 103 : iTrack = 7 : e.Handled = True
			Case 56, 104 : iTrack = 8 : e.Handled = True
			Case 57, 105 : iTrack = 9 : e.Handled = True
		End Select

		If iTrack > -1 Then
			' Modifiers must be Control alone, so Ctrl+Shift+digit takes the play branch.
			If e.Modifiers = Keys.Control Then
				' The ID is built from digits: bank 1, section 2 and key 3 give "123".
				Me.RequestStop(Me.iCurrentBank & Me.iCurrentSection & iTrack)
			Else
				RequestPlay(Me.iCurrentBank & Me.iCurrentSection & iTrack)
			End If

		End If

	End Sub

	''' <summary>
	''' Starts the track whose ID, such as "123", is also its grid row, using that row's volume,
	''' pitch and speed. A track whose Ready cell is 0 is ignored.
	''' </summary>
	Public Sub RequestPlay(ByVal sID As String)


		Dim iID As Integer = Val(sID)
		If iGridFX.Cells(iID, "Ready").Value = 0 Then
			Exit Sub
		End If

		' Appending "" turns a Nothing cell text into an empty string.
		Dim sTitle As String = iGridFX.Cells(iID, "Name").Text & ""
		Dim sPath As String = iGridFX.Cells(iID, "FullPath").Text & ""
		Dim iVolume As Integer = iGridFX.Cells(iID, "Volume").Value
		Dim iSpeed As Integer = iGridFX.Cells(iID, "Speed").Value
		Dim iPitch As Integer = iGridFX.Cells(iID, "Pitch").Value


		' The Loop cell only changes the wording of the history entry; both kinds of track go
		' through the same PlayFile call.
		If iGridFX.Cells(iID, "Loop").Value = 1 Then
			HistoryEvent("Loop " & sTitle)
		Else
			HistoryEvent("Play " & sTitle)
		End If

		Dim iSoundID As Integer = 0

		'Kill any track running first
		If iGridFX.Cells(iID, "SoundNumb").Value > 0 Then
			KillSound(iGridFX.Cells(iID, "SoundNumb").Value)
			iGridFX.Cells(iID, "SoundNumb").Value = 0
		End If

		' If PlayFile fails, the track's earlier sound has already been killed and SoundNumb stays
		' 0.
		iSoundID = PlayFile(sPath, iVolume, iPitch, iSpeed)

		' A sound number above 0 means success. Only then does the row record the sound number,
		' the start time and its visibility.
		If iSoundID > 0 Then
			iGridFX.Cells(iID, "SoundNumb").Value = iSoundID
			iGridFX.Cells(iID, "Status").Value = "0:00"
			' LoopStart records when this instance began playing.
			iGridFX.Cells(iID, "LoopStart").Value = Now()
			iGridFX.Rows(iID).Visible = True

			' LiveSounds receives the track ID paired with the sound number as text, and the
			' buttons are refreshed afterwards.
			LiveSounds.Add(sID, CStr(iSoundID), Nothing, Nothing)
			Me.RefreshTrackButtons()
		End If

	End Sub


End Class
