' Replacement for the AudioLibrary LED level meter control: it draws Level against LevelMax as
' lit LEDs in three groups, and holds the peak for Peakms when PeakHold is set.
Namespace AudioLibrary

    Public Enum MeterScale
        Analog = 0
        Log10 = 1
    End Enum

    Public Class LEDLevelMeter
        Inherits Control

        Private _level As Integer
        Private peak As Integer
        Private peakSince As DateTime

        Public Property Led1Count As Integer = 8
        Public Property Led2Count As Integer = 6
        Public Property Led3Count As Integer = 4
        Public Property Led1ColorOn As Color = Color.LimeGreen
        Public Property Led1ColorOff As Color = Color.DarkGreen
        Public Property Led2ColorOn As Color = Color.Yellow
        Public Property Led2ColorOff As Color = Color.Olive
        Public Property Led3ColorOn As Color = Color.Red
        Public Property Led3ColorOff As Color = Color.Maroon
        Public Property LedSize As Size = New Size(6, 14)
        Public Property LedSpace As Integer = 3
        Public Property LevelMax As Integer = 100
        Public Property MeterScale As MeterScale
        Public Property PeakHold As Boolean
        Public Property Peakms As Integer = 1000
        Public Property VerticalBar As Boolean

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public Property Level As Integer
            Get
                Return _level
            End Get
            Set(value As Integer)
                _level = value
                If _level >= peak OrElse (DateTime.Now - peakSince).TotalMilliseconds > Peakms Then
                    peak = _level
                    peakSince = DateTime.Now
                End If
                Invalidate()
            End Set
        End Property

        Private Function LedsFor(value As Integer) As Integer
            If LevelMax <= 0 Then Return 0
            Dim total As Integer = Led1Count + Led2Count + Led3Count
            Return Math.Max(0, Math.Min(total, CInt(Math.Round(value * total / LevelMax))))
        End Function

        ' Lights the LEDs up to the level, and the one of the held peak when PeakHold is set.
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim lit As Integer = LedsFor(_level)
            Dim peakLed As Integer = If(PeakHold, LedsFor(peak), 0)
            Dim total As Integer = Led1Count + Led2Count + Led3Count
            For i As Integer = 1 To total
                Dim onColor As Color = If(i <= Led1Count, Led1ColorOn, If(i <= Led1Count + Led2Count, Led2ColorOn, Led3ColorOn))
                Dim offColor As Color = If(i <= Led1Count, Led1ColorOff, If(i <= Led1Count + Led2Count, Led2ColorOff, Led3ColorOff))
                Dim offset As Integer = (i - 1) * ((If(VerticalBar, LedSize.Height, LedSize.Width)) + LedSpace)
                Dim box As Rectangle = If(VerticalBar,
                    New Rectangle(0, Height - offset - LedSize.Height, LedSize.Width, LedSize.Height),
                    New Rectangle(offset, 0, LedSize.Width, LedSize.Height))
                Using brush As New SolidBrush(If(i <= lit OrElse i = peakLed, onColor, offColor))
                    e.Graphics.FillRectangle(brush, box)
                End Using
            Next
        End Sub
    End Class

End Namespace
