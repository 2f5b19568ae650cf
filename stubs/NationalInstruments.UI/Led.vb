' Stand-in for NationalInstruments.UI.WindowsForms.Led of the NationalInstruments.UI library,
' which is not to be had: a plain control that draws a lamp, lit when Value is True.

Namespace NationalInstruments.UI.WindowsForms

    Public Class Led
        Inherits Control

        Private m_value As Boolean

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(24, 24)
            End Get
        End Property

        Public Property Value As Boolean
            Get
                Return m_value
            End Get
            Set(ByVal value As Boolean)
                m_value = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim d As Integer = Math.Max(Math.Min(Width, Height) - 3, 1)
            e.Graphics.FillEllipse(If(m_value, Brushes.Lime, Brushes.DarkGreen), 1, 1, d, d)
            e.Graphics.DrawEllipse(Pens.Black, 1, 1, d, d)
        End Sub
    End Class

End Namespace
