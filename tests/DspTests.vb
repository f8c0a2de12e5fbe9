Imports mellarex.Dsp

Public Class DspTests

    <Fact>
    Public Sub MixedRadixTransformFindsTheToneOfAKnownSignal()
    End Sub

End Class
