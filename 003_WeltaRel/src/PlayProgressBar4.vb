' Every property setter stores its value and calls Invalidate, and OnPaint redraws the whole
' control from the stored fields: a gradient fill whose width follows Value, then the two time
' texts on top. Value is clamped against the Minimum and Maximum in force when it is set, so set
' the range before the value. Changing Minimum or Maximum later does not clamp a Value that is
' already stored.
Imports System.Drawing.Drawing2D

Namespace PlayProgressBar4

    ''' <summary>
    ''' frmAudio's position bar: the played part (Value between Minimum and Maximum) is filled from
    ''' ProgressBarColor to ProgressBarColor2, with two time markers on it, the position (Val1, in
    ''' seconds) at the left in ProgressBarText and the time left (Val2) at the right in
    ''' ProgressBarText2. A click reaches the form through MouseClick.
    ''' </summary>
    Public Class PlayProgressBar4
        Inherits UserControl

        Private m_iMinimum As Integer = 0
        Private m_iMaximum As Integer = 100
        Private m_iValue As Integer = 0
        Private m_iVal1 As Integer = 0
        Private m_iVal2 As Integer = 0
        Private m_cBar As Color = Color.Blue
        Private m_cBar2 As Color = Color.Turquoise
        Private m_cText As Color = Color.White
        Private m_cText2 As Color = Color.Yellow

        Public Sub New()
            ' UserPaint makes OnPaint draw everything. ResizeRedraw repaints on a size change, so
            ' the fill width follows the new width. Double buffering keeps the frequent Invalidate
            ' calls from flickering.
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Minimum() As Integer
            Get
                Return m_iMinimum
            End Get
            Set(ByVal value As Integer)
                m_iMinimum = value
                Invalidate()
            End Set
        End Property

        Public Property Maximum() As Integer
            Get
                Return m_iMaximum
            End Get
            Set(ByVal value As Integer)
                m_iMaximum = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Values outside Minimum..Maximum are held at the nearer end.
        ''' </summary>
        Public Property Value() As Integer
            Get
                Return m_iValue
            End Get
            Set(ByVal value As Integer)
                ' With Minimum 0 and Maximum 100, a value of 150 is stored as 100 and -5 as 0. If
                ' Minimum exceeds Maximum, every value becomes Minimum.
                m_iValue = Math.Max(m_iMinimum, Math.Min(m_iMaximum, value))
                Invalidate()
            End Set
        End Property

        Public Property Val1() As Integer
            Get
                Return m_iVal1
            End Get
            Set(ByVal value As Integer)
                m_iVal1 = value
                Invalidate()
            End Set
        End Property

        Public Property Val2() As Integer
            Get
                Return m_iVal2
            End Get
            Set(ByVal value As Integer)
                m_iVal2 = value
                Invalidate()
            End Set
        End Property

        Public Property ProgressBarColor() As Color
            Get
                Return m_cBar
            End Get
            Set(ByVal value As Color)
                m_cBar = value
                Invalidate()
            End Set
        End Property

        Public Property ProgressBarColor2() As Color
            Get
                Return m_cBar2
            End Get
            Set(ByVal value As Color)
                m_cBar2 = value
                Invalidate()
            End Set
        End Property

        Public Property ProgressBarText() As Color
            Get
                Return m_cText
            End Get
            Set(ByVal value As Color)
                m_cText = value
                Invalidate()
            End Set
        End Property

        Public Property ProgressBarText2() As Color
            Get
                Return m_cText2
            End Get
            Set(ByVal value As Color)
                m_cText2 = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Seconds as "m:ss", e.g. 125 gives "2:05".
        ''' </summary>
        Private Function VisualTime(ByVal iSeconds As Integer) As String
            ' Minutes are not folded into hours, so 3725 seconds gives "62:05".
            Return (iSeconds \ 60) & ":" & (iSeconds Mod 60).ToString("00")
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' A range of zero or less leaves the width at 0, so nothing is filled and there is no
            ' division by zero.
            Dim iRange As Integer = m_iMaximum - m_iMinimum
            Dim iWidth As Integer = 0
            ' The width is in proportion to the client width and is rounded by CInt. For example,
            ' Minimum 0, Maximum 200, Value 50 and a width of 300 give 50 * 300 / 200 = 75 pixels.
            If iRange > 0 Then iWidth = CInt((m_iValue - m_iMinimum) * ClientSize.Width / iRange)
            ' LinearGradientBrush throws for a rectangle with no width or height, so the fill is
            ' skipped at 0.
            If iWidth > 0 AndAlso ClientSize.Height > 0 Then
                Using br As New LinearGradientBrush(New Rectangle(0, 0, iWidth, ClientSize.Height), m_cBar, m_cBar2, LinearGradientMode.Horizontal)
                    e.Graphics.FillRectangle(br, 0, 0, iWidth, ClientSize.Height)
                End Using
            End If
            ' The texts are drawn after the fill so they appear over it. Both use the full client
            ' rectangle, one aligned left and one aligned right, each centred vertically.
            TextRenderer.DrawText(e.Graphics, VisualTime(m_iVal1), Font, ClientRectangle, m_cText, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            TextRenderer.DrawText(e.Graphics, "-" & VisualTime(m_iVal2), Font, ClientRectangle, m_cText2, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

End Namespace
