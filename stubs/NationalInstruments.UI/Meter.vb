' Stand-in for NationalInstruments.UI.WindowsForms.Meter of the NationalInstruments.UI library,
' which is not to be had: a plain control that draws Value as a bar against Range, with Caption.

Namespace NationalInstruments.UI.WindowsForms

    Public Class Meter
        Inherits Control

        Private m_range As New Range(0, 10)
        Private m_value As Double
        Private m_caption As String = ""

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(150, 60)
            End Get
        End Property

        Public Property Range As Range
            Get
                Return m_range
            End Get
            Set(ByVal value As Range)
                m_range = value
                Invalidate()
            End Set
        End Property

        Public Property Value As Double
            Get
                Return m_value
            End Get
            Set(ByVal value As Double)
                m_value = value
                Invalidate()
            End Set
        End Property

        Public Property Caption As String
            Get
                Return m_caption
            End Get
            Set(ByVal value As String)
                m_caption = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Caption on top, a bar filled to Value's place in Range, then minimum, value and maximum.</summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim h As Integer = Font.Height
            ' Draws a horizontal bar, where the library's Meter draws a dial with a needle.
            Dim bar As New Rectangle(2, h + 2, Width - 5, Math.Max(Height - 2 * h - 6, 4))
            Dim part As Double = 0
            If m_range.Maximum > m_range.Minimum Then
                part = Math.Max(0, Math.Min(1, (m_value - m_range.Minimum) / (m_range.Maximum - m_range.Minimum)))
            End If
            g.DrawString(m_caption, Font, Brushes.Black, 2, 0)
            g.FillRectangle(Brushes.White, bar)
            g.FillRectangle(Brushes.SteelBlue, bar.X, bar.Y, CInt(bar.Width * part), bar.Height)
            g.DrawRectangle(Pens.Black, bar)
            Dim y As Integer = bar.Bottom + 2
            g.DrawString(CStr(m_range.Minimum), Font, Brushes.Black, 2, y)
            g.DrawString(m_value.ToString("0.##"), Font, Brushes.Black, bar.X + bar.Width \ 2 - 10, y)
            Dim max As String = CStr(m_range.Maximum)
            g.DrawString(max, Font, Brushes.Black, Width - 2 - g.MeasureString(max, Font).Width, y)
        End Sub
    End Class

End Namespace
