Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Measures elapsed milliseconds with timeGetTime while asking for 1 ms system timer resolution.
''' </summary>
Friend Class CStopWatch
    '--------------------------------------------------------------------------------
    '    Component  : CStopWatch
    '
    '    Description: MMTimer-Wrapper for high performance timing (to ~1ms)
    '--------------------------------------------------------------------------------

    Private m_StartTime As Integer  ' Starting time in milliseconds
    Private m_PeriodMin As Integer  ' Minimum system resolution in milliseconds
    Private m_PeriodMax As Integer  ' Maximum system resolution in milliseconds

    Private Structure TimeCaps
        Dim wPeriodMin As Integer   '  minimum period supported 
        Dim wPeriodMax As Integer   '  maximum period supported 
    End Structure

    '============================== API ===================================
    Private Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
    Private Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
    Private Declare Function timeGetTime Lib "winmm.dll" () As Integer
    Private Declare Function timeGetDevCaps Lib "winmm.dll" (ByRef lpTimeCaps As TimeCaps, ByVal uSize As UInteger) As Integer

    Private Const MINRES = 1 ' 1 millisecond timer resolution

    Private Sub Class_Init()
        ' Set the timer resolution to the minimum and save the previous timer resolution
        ' period. Also obtain and save the minimum and maximum timer resolutions that
        ' are supported.

        Dim tc As TimeCaps

        ' The supported range is only stored and reported. It is not used to choose MINRES.
        Call timeGetDevCaps(tc, Len(tc))
        m_PeriodMin = tc.wPeriodMin
        m_PeriodMax = tc.wPeriodMax
        ' Changes the timer resolution for the whole system. Each timeBeginPeriod must be matched
        ' by timeEndPeriod with the same value.
        Call timeBeginPeriod(MINRES)
        Call clk_Reset()

    End Sub
    Public Sub New()
        Class_Init()
    End Sub

    Private Sub Class_Term()
        ' Restore the timer resolution to the previously active value
        Call timeEndPeriod(MINRES)
    End Sub

    Protected Overrides Sub Finalize()
        Class_Term()
        MyBase.Finalize()
    End Sub

    Public ReadOnly Property Elapsed() As Integer
        Get
            Dim t As Integer
            ' Pick up the current time and grab the difference in milliseconds
            t = timeGetTime()
            Return CInt(((CLng(t) - m_StartTime + &H80000000L) And &HFFFFFFFFL) - &H80000000L)
        End Get
    End Property

    Public ReadOnly Property MinimumResolution() As Integer
        Get
            Return m_PeriodMin
        End Get
    End Property

    Public ReadOnly Property MaximumResolution() As Integer
        Get
            Return m_PeriodMax
        End Get
    End Property

    Public Sub clk_Reset()
        ' Reset the starting time to now
        m_StartTime = timeGetTime()
        ' Waits for the timer value to change so the start falls on a tick boundary, removing up
        ' to one tick of error from the first reading.
        Do   ' Busy-wait until next tick
        Loop While (m_StartTime = timeGetTime())
        m_StartTime = timeGetTime() ' record the time for this reset
    End Sub

End Class
