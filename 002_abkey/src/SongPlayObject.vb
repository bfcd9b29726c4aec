' Plays sounds through a single ABAX ActiveX control that every instance shares, and reads the
' registration file through that same control. ABAX2 must be assigned before any instance is built
' or Valid is called, because both call into it. Each instance adds itself to a shared collection.
' PlayDone and PlayTimeRemaining events carry a sound number in wParam; FindObject uses it to find
' the owning instance, which then gets its Tick or Done delegate invoked. Property setters send
' their values to the control only while the instance holds a sound number above 0.
Imports Microsoft.Win32

Public Class SongPlayObject
    ''' <summary>
    ''' Tick is invoked after each PlayTimeRemaining event has stored the new TickTime, and Done is
    ''' invoked when a non-looping sound finishes.
    ''' </summary>
    Public Delegate Sub Tick()
	Public Delegate Sub Done()

	''' <summary>
	''' A value of 0 means no sound is held. Volume, pitch, speed and position setters only store
	''' their value until a sound exists.
	''' </summary>
	Private mSoundNum As Integer = 0
	Private mLength As Long
	Private mPlaying As Boolean
	Private mPaused As Boolean
	Private mReady As Boolean
	Private mState As SongPlayState

	Private mVolume, mSpeed, mPitchAdjust, mPitchBend, mPitchDelta, mPitch As Integer
	Private mEQ As String
    ''' <summary>
    ''' Holds lParam from the last PlayTimeRemaining event. TimeRemaining, PlayPosition, TimeElapsed
    ''' and TimePercent are all derived from it.
    ''' </summary>
    Protected TickTime As Integer
	Private mPlayProgress As Integer
	''' <summary>
	''' PlayLoop makes PlayDone restart the sound instead of raising Done, and it makes OKToPlayFade
	''' return False.
	''' </summary>
	Public PlayMode As PlayModeEnum = PlayModeEnum.Undefined

	''' <summary>
	''' Date of when the song was started.
	''' </summary>
	Private SongStart As Date = Date.Now

	Private mTick As Tick
    Private mDone As Done

	''' <summary>
	''' A positive FadeOutDuration makes StopPlay fade the sound out instead of discarding it.
	''' </summary>
	Public FadeOutDuration As Integer = 0
	Public FadeInDuration As Integer = 0
	Public FadeOverlap As Integer = 0
	Public FadeDelayStart As Integer = 0
	Public ID As Integer = 0

	Public trackLabel As Windows.Forms.Label

	Public Shared ABAX2 As AxABAXLib.AxABAX = Nothing
    ''' <summary>
    ''' FindObject searches this collection to route events. Nothing here removes entries, so ID is
    ''' the 1-based order in which objects were created: the first is 1, the second is 2.
    ''' </summary>
    Private Shared Objects As Collection = New Collection
	Public Shared Initialized As Boolean = False

	''' <summary>
	''' Init resets per-sound state first, then the shared device is opened if needed, and only then
	''' is the object registered and given its ID.
	''' </summary>
	Public Sub New(ByVal _Tick As Tick, ByVal _Done As Done)
		Init()

		CreateABAX()

		Objects.Add(Me)
		ID = Objects.Count

		mTick = _Tick
		mDone = _Done

	End Sub

	Private Sub CreateABAX()
		' Only the first instance calls SoundInit, and Kill resets the flag. If neither attempt
		' succeeds, the flag stays False and frmMain.DoShutDown is called.
		If Not Initialized Then
			''Try the sound device.
			Dim useDevice As Integer = CInt(Val(0))
			If StartOCX(useDevice) Then
				Initialized = True
				Exit Sub
			End If

			''Failed, try again, this time device 0.
			If useDevice > 0 AndAlso StartOCX(0) Then
				Publics.Log("Sound device failed to intialize, retrying device 0", Publics.LogLevels.Severe)
				Initialized = True
				Exit Sub
			End If

			''Unhandled failure to open the ABAX device.
			frmMain.DoShutDown()
		End If
	End Sub

	Private Function StartOCX(ByVal iDevice As Integer)
		Dim outrate As Integer = 1024
		Dim stereo As Integer = 4
		' stereo is 4, not 1, so outrate ends as 1024. The SoundInit result is returned untyped
		' and tested as a Boolean by the caller.
		If stereo = 1 Then outrate = 2048 Else outrate = 1024

		Return ABAX2.SoundInit(iDevice, outrate, stereo)

	End Function

	Public Shared Function GetDeviceDescription(ByVal index As Integer) As String
        Dim desc As String = ABAX2.GetDeviceDescription(index)
        Return desc
    End Function

    Public Shared Sub Kill()
		If Initialized Then
			' A failure in SoundKill is logged, but Initialized is still cleared, so the next
			' constructor opens the device again.
			Try : ABAX2.SoundKill() : Catch ex As Exception : Publics.Log(ex, Publics.LogLevels.Severe) : End Try
			Initialized = False
		End If
    End Sub

	Private Shared Function FindObject(ByVal soundnum As Integer) As SongPlayObject
		For Each item As SongPlayObject In Objects
			' The first match wins. Every idle object has SoundNum 0, so a wParam of 0 would match
			' the earliest idle object.
			If item.SoundNum = soundnum Then Return item
		Next

		''Return Nothing if no associated object exists.
		Return Nothing
    End Function

	Private Sub ABAX2_PlayFadeCompleted(ByVal sender As Object, ByVal e As AxABAXLib._DABAXEvents_PlayFadeCompletedEvent)
		' Releases the handle of a sound whose fade has finished.
		ABAX2.Discard(e.wParam)
	End Sub

	Private Sub ABAX2_PlayDone(ByVal sender As Object, ByVal e As AxABAXLib._DABAXEvents_PlayDoneEvent)
		Dim spo As SongPlayObject = FindObject(e.wParam)

		If spo Is Nothing Then
			DebugLog.Print("Play Done on Soundnum " & e.wParam & " No associated play object")
			Publics.Log("Play Done on Soundnum " & e.wParam & " No associated play object", Publics.LogLevels.Debug)
			Exit Sub
		End If

		DebugLog.Print("Play Done on Soundnum " & e.wParam & " on Player Object " & spo.ID)

		' The number is cleared before the branch, so setters called during Play or the Done
		' callback do not reach the finished handle.
		spo.SoundNum = 0

		If spo.PlayMode = PlayModeEnum.PlayLoop Then
			spo.Play()
		Else
			spo.SoundNum = 0
			spo.mState = SongPlayState.Ready
			spo.mDone.Invoke()
		End If
    End Sub

	Private Sub ABAX2_PlayTimeRemaining(ByVal sender As Object, ByVal e As AxABAXLib._DABAXEvents_PlayTimeRemainingEvent)
		Dim spo As SongPlayObject = FindObject(e.wParam)

		If spo Is Nothing Then
			DebugLog.Print("Play Time Reamianing on Soundnum " & e.wParam & " No associated play object")
			Publics.Log("Play Time Reamianing on Soundnum " & e.wParam & " No associated play object", Publics.LogLevels.Debug)
			Exit Sub
		End If

		' TickTime is stored before the Tick callback runs, so the callback reads the new
		' remaining time.
		spo.TickTime = e.lParam
		spo.mTick.Invoke()
	End Sub

	''' <summary>
	''' Called after Play time remaining is handled and when the player didn't or couldn't fade out.  
	''' Prevents Play Done from being raised.
	''' </summary>
	Public Sub IgnorePlayDone()
		' Once the number is 0, a later PlayDone for the old number no longer matches this object,
		' and Pause and StopPlay exit early.
		Me.SoundNum = 0
	End Sub

	''' <summary>
	''' Returns the time lapsed since the song started playing.
	''' Not 100% accurate.
	''' </summary>
	Public ReadOnly Property TimeElapsed() As Integer
		Get
			' mLength is taken as thousandths of TickTime's unit. For example, mLength 180000 and
			' TickTime 60 give 180 - 60 = 120.
			Return CInt((mLength / 1000) - TickTime)
		End Get
	End Property

	''' <summary>
	''' Returns the time remaining according to the playtimeremaining event.
	''' </summary>
	Public ReadOnly Property TimeRemaining() As Integer
		Get
			Return CInt(TickTime)
		End Get
	End Property

	Public Property PlayPosition() As Integer
		Get
			' Reads the same remaining-time value as TimeRemaining, not a position counted from
			' the start.
			Return CInt(TickTime)
		End Get
		Set(ByVal Value As Integer)
			If mSoundNum > 0 Then ABAX2.SetPlayPosition(mSoundNum, Value, 1)
		End Set
	End Property

    Public ReadOnly Property TimePercent() As Integer
        Get
            ' Example: TickTime 60 and mLength 240000 give 60000/240000 = 0.25, so 100 - 25 = 75.
            ' When mLength is 0, the division gives infinity or NaN, CInt throws
            ' OverflowException, and 0 is returned.
            Try : Return CInt(Int(100 - ((TickTime * 1000) / mLength) * 100))
            Catch ex As OverflowException : Return 0 : End Try
        End Get
    End Property

    ''' <summary>
    ''' Pitch 1000 is the base that PitchDelta offsets. PlayMode, the fade settings and ID are not
    ''' reset here.
    ''' </summary>
    Public Sub Init()
		mSoundNum = 0
		mState = SongPlayState.Empty
		mLength = 0

		TickTime = 0

		mVolume = 100
		mSpeed = 100
		mPitchAdjust = 0
		mPitchBend = 0
		mPitchDelta = 0
		mPitch = 1000
        mPlayProgress = 0

    End Sub


	Public Sub SetFadeOut()
		If SoundNum > 0 Then
			If FadeOutDuration > 0 Then
				' A positive duration passes 0,0 as the last two arguments; a duration of 0 passes
				' 100,100. Without a sound, nothing is sent.
				ABAX2.SetFadeOut(SoundNum, FadeOutDuration, FadeOutDuration, 0, 0)
            Else
				ABAX2.SetFadeOut(SoundNum, FadeOutDuration, FadeOutDuration, 100, 100)
			End If
		End If
	End Sub

    Public ReadOnly Property State() As SongPlayState
        Get
            Return mState
        End Get
    End Property

    Public Property SoundNum() As Integer
        Get
            Return mSoundNum
        End Get
        Set(ByVal value As Integer)
			mSoundNum = value
			' Every change is logged, including the resets to 0 in PlayDone, IgnorePlayDone and
			' StopPlay.
			Publics.Log("Sound num changing to " & value, Publics.LogLevels.Debug)
        End Set
    End Property

    Public Property Volume() As Integer
        Get
            Return mVolume
        End Get
        Set(ByVal value As Integer)
            mVolume = value
            ' The same value is sent for both channels.
            If mSoundNum > 0 Then ABAX2.SetVolume(mSoundNum, mVolume, mVolume)
        End Set
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return CInt(mLength)
        End Get
    End Property


    Public ReadOnly Property Title() As String
        Get
            Return "..."
        End Get
    End Property

    Public Property PitchAdjust() As Integer
        Get
            Return mPitchAdjust
        End Get
        Set(ByVal value As Integer)
            mPitchAdjust = value
        End Set
    End Property

    Public Property PitchBend() As Integer
        Get
            Return mPitchBend
        End Get
        Set(ByVal value As Integer)
            mPitchBend = value
        End Set
    End Property

    Public Property PitchDelta() As Integer
        Get
            ' The getter sums mPitchAdjust and mPitchBend, while the setter stores mPitchDelta.
            ' For example, setting 25 makes mPitch 1025 and sends it to the control, but the
            ' getter still returns the adjust-plus-bend sum.
            Return mPitchAdjust + mPitchBend
        End Get
        Set(ByVal value As Integer)
            mPitchDelta = value
            mPitch = 1000 + mPitchDelta

            If mSoundNum > 0 Then ABAX2.SetPitch(mSoundNum, mPitch)

        End Set
    End Property

    Public Property Speed() As Integer
        Get
            Return mSpeed
        End Get
        Set(ByVal value As Integer)
            mSpeed = value
            If mSoundNum > 0 Then ABAX2.SetSpeed(mSoundNum, value)
        End Set
    End Property

    Public ReadOnly Property VisualPitchB() As String
        Get
            Dim outString As String
            ' On an Integer, > -0.1 means 0 or more. Examples: 15 gives "+1.5", 20 gives "+2" and
            ' then "+2.0", -5 gives "-0.5", and 0 gives "+0.0".
            If mPitchBend > -0.1 Then
                outString = "+" & mPitchBend / 10
            Else
                outString = mPitchBend / 10
            End If
            If (mPitchBend Mod 10) = 0 Then outString &= ".0"
            Return outString
        End Get
    End Property

    Public ReadOnly Property VisualPitchT() As String
        Get
            Dim outString As String
            ' Formats mPitchDelta in tenths, using the same rules as VisualPitchB.
            If mPitchDelta > -0.1 Then
                outString = "+" & mPitchDelta / 10
            Else
                outString = mPitchDelta / 10
            End If
            If (mPitchDelta Mod 10) = 0 Then outString &= ".0"
            Return outString
        End Get
    End Property

    Public ReadOnly Property EQ() As String
        Get
            Return mEQ

        End Get
    End Property

    Public ReadOnly Property FullPath() As String
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property VisualTime() As String
        Get
            If mLength > 0 Then
                ' The length is rounded to whole units by CInt before the control formats it. A
                ' length of 0 or less shows "0:00".
                Return ABAX2.VisualTime(CInt(mLength / 1000))
            Else
                Return "0:00"
            End If
        End Get
    End Property

	Public Sub FadeOut()
		' Sends the fade request without checking whether a sound is held.
		ABAX2.PlayFadeOut(mSoundNum, Me.FadeOutDuration, 100)
	End Sub

	Public ReadOnly Property OKToPlayFade() As Boolean
		Get
			If FadeOverlap <= 0 Then Return False
            ' Example: FadeOverlap 5, TimeRemaining 4 and a non-loop mode give True. An overlap of
            ' 0 or less always gives False.
            If TimeRemaining <= FadeOverlap Then Return PlayMode <> PlayModeEnum.PlayLoop Else Return False
		End Get
	End Property

	Public Sub Play()

    End Sub

	Public Sub Pause()
		' Sound numbers below 10 are treated as no sound. Otherwise each call toggles between
		' paused and playing.
		If mSoundNum < 10 Then Exit Sub

		If mState = SongPlayState.Paused Then
			ABAX2.ResumeSound(mSoundNum)
			mState = SongPlayState.Playing
		Else
			ABAX2.PauseSound(mSoundNum)
			mState = SongPlayState.Paused
		End If

	End Sub

	Public Sub StopPlay()
		Publics.Log("Stopping " & SoundNum, Publics.LogLevels.Debug)
        If SoundNum < 10 Then Exit Sub

		' A paused sound is discarded at once instead of faded. In both branches SoundNum is
		' cleared afterwards, so a later PlayDone for it finds no object.
		If FadeOutDuration > 0 And State <> SongPlayState.Paused Then
			ABAX2.PlayFadeOut(mSoundNum, FadeOutDuration, 100)
		Else
			ABAX2.Discard(mSoundNum)
		End If

		SoundNum = 0
		mState = SongPlayState.Ready
	End Sub

	''' <summary>
	''' Returns Nothing when the registration is valid, otherwise a message. frmMain checks the
	''' message for "expired" to pick the expired path over the registration start path.
	''' </summary>
	Public Shared Function Valid() As String
        Dim regfile As String = My.Computer.FileSystem.CombinePath(MapPath("C:\AMPS_47"), "Registration.txt")
        Dim mItem As System.IO.FileInfo

		Try
			mItem = New System.IO.FileInfo(regfile)

			''Registration file does not exist.
			If mItem.Exists = False Then Return "Could not open the Registration file."

			''Examine the registration file.
			If ABAX2.CheckSecurity Then
				Dim result As String = ABAX2.RegProperties()

				reg = New Collection
				' With CRLF endings, each piece after the first begins with LF. The
				' control-character strip below removes it.
				Dim col As String() = result.Split(vbCr)
				For Each line As String In col
					If Not line.StartsWith("#") And Not line.Length = 0 Then
						''~ means first character of REG file is CORRUPT!!!!!
						''Sometimes though, the first line is still bad.
						If Char.IsControl(line.ToCharArray()(0)) Then line = line.Substring(1)

						' sw > 0 rejects lines with an empty name. "Name=X" gives sw 4, var "Name"
						' and val "X". A repeated name makes Collection.Add throw, and the outer
						' Catch handles it.
						Dim sw As Integer = line.IndexOf("=")
						If sw > 0 Then
							Dim var As String = line.Substring(0, sw)
							Dim val As String = line.Substring(sw + 1)

							reg.Add(val, var)
						End If
					End If
				Next

				''Exit if there is no expiration date in the registration file.
				If reg.Contains("Expires") = False Then Return "Could not locate Expiration Date"
                ' "\:" is turned into ":" before parsing, so "12\:00" becomes "12:00". A value
                ' that cannot be parsed throws and is handled by the outer Catch.
                Dim expire As Date = Date.Parse(reg("Expires").ToString().Replace("\:", ":"))
				''If the program has expired.
				If Date.Compare(Date.Now, expire) > 0 Then Return "License has expired."

				''Check for a name.
                If reg.Contains("Name") Then modCommon.sValidName = reg("Name").ToString()
				''Perform the machine ID check.
				Dim mach As New MachineID()
				If mach.Verify(reg) = False Then
					' The MachineID check sees the whole parsed collection, and its error text
					' becomes the result.
					Return mach.ErrorString()
				End If
				''Check for an expired license key.
				If modTasks.IsBlocked(CStr(reg("LicenseKey"))) Then
					''Remove the registration file.
                    mItem.Delete()
                    ' The file is deleted, so the next call reports that it cannot be opened.
                    Return "License has expired"
				End If

				' reg keeps the parsed values here. Because reg is filled before the later checks,
				' it also keeps them when a later check fails.
				Return Nothing
			Else
				''The registration data could not be read.
				Return "The Registration file could not be read."
			End If

		Catch ex As Exception
			Publics.Log(ex, Publics.LogLevels.Severe)
			' Every exception, including a bad date or a duplicate name, becomes an error string
			' and is never rethrown.
			Return "Error loading registration." & vbCrLf & ex.Message
		End Try

	End Function


	''' <summary>
	''' Contains information about the current registration (if valid) where the key
	''' is the name of the information.
	''' </summary>
    Private Shared reg As Collection = Nothing
    Public Shared ReadOnly Property Registration(ByVal Key As String) As String
		Get
			' Returns "" before Valid has parsed a file, and for any name outside the fixed list
			' below.
			If reg Is Nothing Then Return ""

			''Only recognized registration keys are returned.
			Select Case Key
				Case "Name", "Email", "LicenseKey", "LicenseType", "Description", "ActivationKey", "Expires"
					''Return nothing on a null key, instead of throwing an exception.
					If reg.Contains(Key) Then Return reg.Item(Key) Else Return ""
				Case Else : Return ""
			End Select

		End Get
	End Property

	Public Sub RecordPlay(Optional ByVal SetHistory As Boolean = True)

	End Sub

End Class
