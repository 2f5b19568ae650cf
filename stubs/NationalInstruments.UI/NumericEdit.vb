' Stand-in for NationalInstruments.UI.WindowsForms.NumericEdit of the NationalInstruments.UI
' library, which is not to be had: an up/down number box with a Double Value kept within Range
' that raises AfterChangeValue after each change.

Namespace NationalInstruments.UI.WindowsForms

    Public Class NumericEdit
        Inherits NumericUpDown

        Public Event AfterChangeValue(ByVal sender As Object, ByVal e As AfterChangeNumericValueEventArgs)

        ''' <summary>Setting it sets the box's minimum and maximum, which pulls Value inside.</summary>
        Public Property Range As Range
            Get
                Return New Range(CDbl(Minimum), CDbl(Maximum))
            End Get
            Set(ByVal value As Range)
                Minimum = CDec(value.Minimum)
                Maximum = CDec(value.Maximum)
            End Set
        End Property

        Public Shadows Property Value As Double
            Get
                Return CDbl(MyBase.Value)
            End Get
            Set(ByVal value As Double)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, CDec(value)))
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
            MyBase.OnValueChanged(e)
            RaiseEvent AfterChangeValue(Me, New AfterChangeNumericValueEventArgs())
        End Sub
    End Class

End Namespace
