' Stand-in for NationalInstruments.UI.Range and AfterChangeNumericValueEventArgs of the
' NationalInstruments.UI library, which is not to be had: the members the form calls.
Namespace NationalInstruments.UI

    ''' <summary>A closed interval from Minimum to Maximum.</summary>
    Public Class Range
        Public ReadOnly Property Minimum As Double
        Public ReadOnly Property Maximum As Double

        Public Sub New(ByVal minimum As Double, ByVal maximum As Double)
            Me.Minimum = minimum
            Me.Maximum = maximum
        End Sub
    End Class

    ''' <summary>Arguments of NumericEdit.AfterChangeValue.</summary>
    Public Class AfterChangeNumericValueEventArgs
        Inherits EventArgs
    End Class

End Namespace
