' Tests of the signal-processing library: mixed-radix FFT spectra, the inverse transform, the
' discrete transform and its sliding update, and the taper filters. Each test builds a signal
' whose spectrum is known in closed form, runs it through the transform or filter in place, and
' compares bin magnitudes against the expected values. Reals and imaginaries are always passed as
' parallel arrays of equal length, and the transforms overwrite them.
Imports mellarex.Dsp

Public Class DspTests

    ''' <summary>
    ''' Modulus of the complex value at one bin, computed in Double from the Single pair.
    ''' </summary>
    Private Shared Function magnitude(ByVal reals() As Single, ByVal imaginaries() As Single, ByVal index As Integer) As Double
        Return Math.Sqrt(reals(index) ^ 2 + imaginaries(index) ^ 2)
    End Function

    <Fact>
    Public Sub MixedRadixSpectrumOfAKnownSinePeaksAtItsBinWithHalfItsAmplitude()
        ' 60 samples take the radix 2, 3 and 5 paths; 7 cycles of amplitude 2 give 1 at bin 7.
        Dim reals() As Single = Signal.Sine(7.0F, 0.0F, 60)
        For i As Integer = 0 To reals.Length - 1
            reals(i) *= 2
        Next
        ' A real input has zero imaginary parts; the array must match the 60 reals in length.
        Dim imaginaries(59) As Single
        Using spectrum As New Spectrum(New MixedRadixFft)
            spectrum.IsScaleFft = True
            spectrum.Calculate(reals, imaginaries)
        End Using
        Assert.Equal(1.0, magnitude(reals, imaginaries, 7), 3)
        ' Only the lower half is checked, because bin 53 (60 - 7) holds the mirror half of the
        ' sine's amplitude and is not near zero.
        For i As Integer = 0 To 30
            If i <> 7 Then Assert.True(magnitude(reals, imaginaries, i) < 0.001, "bin " & i)
        Next
    End Sub

    <Fact>
    Public Sub InverseTransformRestoresTheSignal()
        Dim wave() As Single = mellarex.Dsp.Signal.Sine(3.0F, 0.5F, 45)
        ' The transform works in place, so a copy keeps the original wave for the comparison after
        ' the round trip.
        Dim reals() As Single = CType(wave.Clone, Single())
        Dim imaginaries(44) As Single
        Dim fft As New MixedRadixFft
        fft.Forward(reals, imaginaries)
        Assert.True(fft.Inverse(reals, imaginaries))
        For i As Integer = 0 To wave.Length - 1
            ' The forward transform here is unscaled, so forward then inverse returns 45 times
            ' each sample; dividing by the length recovers it.
            Assert.Equal(wave(i), reals(i) / 45, 3)
        Next
        ' the double transform of the same length, after the single one, builds its own factors
        Dim doubleReals(44), doubleImaginaries(44) As Double
        ' A unit impulse at sample 0 transforms to a flat spectrum, so every real bin should come
        ' out as 1.
        doubleReals(0) = 1
        Assert.True(fft.Forward(doubleReals, doubleImaginaries))
        Assert.All(doubleReals, Sub(v) Assert.Equal(1.0, v, 6))
    End Sub

    <Fact>
    Public Sub DiscreteTransformAndItsSlidingUpdateGiveTheSpectrumOfTheWindow()
        ' 15 samples: a constant 1 and a cosine of amplitude 2 and 3 cycles; then one new sample, 4.
        Dim samples(15) As Double
        For i As Integer = 0 To 14
            samples(i) = 1 + 2 * Math.Cos(2 * Math.PI * 3 * i / 15)
        Next
        samples(15) = 4
        Dim reals(14) As Double, imaginaries(14) As Double
        Array.Copy(samples, reals, 15)
        Assert.True(New DiscreteFourierTransform().Forward(reals, imaginaries))
        ' The cosine sums to zero over its whole cycles, so the DC bin is the sum of the constant:
        ' 15 × 1 = 15.
        Assert.Equal(15.0, reals(0), 9)
        ' Unscaled, a cosine of amplitude A over N samples gives N·A/2 at its bin: 15 × 2 / 2 =
        ' 15.
        Assert.Equal(15.0, Math.Sqrt(reals(3) ^ 2 + imaginaries(3) ^ 2), 9)
        Dim sliding As New SlidingFourierTransform()
        sliding.Initialize(reals, imaginaries)
        ' The incoming sample 4 and the outgoing first sample are both passed, with zero imaginary
        ' parts, so the window moves forward by one.
        Assert.True(sliding.Update(samples(15), 0, samples(0), 0))
        ' the slid spectrum is that of samples 1 to 15
        Dim shifted(14) As Double, shiftedImaginaries(14) As Double
        Array.Copy(samples, 1, shifted, 0, 15)
        Call New DiscreteFourierTransform().Forward(shifted, shiftedImaginaries)
        ' RealCache and ImaginaryCache are non-public instance methods declared on
        ' FourierTransform. They are read by reflection on the sliding instance to get its current
        ' spectrum.
        Dim cache = Function(name As String) CType(GetType(FourierTransform).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sliding, Nothing), Double())
        Dim slidReals() As Double = cache("RealCache"), slidImaginaries() As Double = cache("ImaginaryCache")
        Assert.Equal(15, slidReals.Length)
        For k As Integer = 0 To 14
            Assert.Equal(shifted(k), slidReals(k), 9)
            Assert.Equal(shiftedImaginaries(k), slidImaginaries(k), 9)
        Next
        ' A further update continues from the already slid spectrum.
        Assert.True(sliding.Update(1.0F, 0.0F, 1.0F, 0.0F))
    End Sub

    <Fact>
    Public Sub LowPassTaperFilterClearsTheBinsAboveItsFrequency()
        ' Two tones at 5 and 40 Hz sampled 128 times a second for one second.
        Dim reals(127) As Single
        For i As Integer = 0 To 127
            reals(i) = CSng(Math.Sin(2 * Math.PI * 5 * i / 128) + Math.Sin(2 * Math.PI * 40 * i / 128))
        Next
        Dim imaginaries(127) As Single
        Dim filter As New TaperFilter(TaperFilterType.LowPass)
        filter.LowFrequency = 20
        filter.TransitionBand = 4
        Using spectrum As New Spectrum(New MixedRadixFft)
            spectrum.SamplingRate = 128
            spectrum.IsScaleFft = True
            spectrum.TaperFilter = filter
            spectrum.Calculate(reals, imaginaries)
        End Using
        ' Each unit-amplitude tone gives 0.5 in its scaled bin. The 5 Hz bin lies below the 20 Hz
        ' cutoff and passes unchanged.
        Assert.Equal(0.5, magnitude(reals, imaginaries, 5), 3)
        ' 40 Hz lies beyond the cutoff plus its 4 Hz transition, so that bin is cleared to zero.
        Assert.Equal(0.0, magnitude(reals, imaginaries, 40), 6)
    End Sub

    <Fact>
    Public Sub HighPassTaperFilterClearsTheLowBinsAndRisesToThePassBand()
        ' A flat spectrum of 64 bins at 64 samples a second: the taper at 20 Hz over 4 Hz covers
        ' bins 18 to 21.
        Dim reals(63) As Double, imaginaries(63) As Double
        For i As Integer = 0 To 63
            reals(i) = 1
        Next
        Dim filter As New TaperFilter(TaperFilterType.HighPass)
        filter.HighFrequency = 20
        filter.TransitionBand = 4
        ' The first argument is the sampling rate. With 64 bins at 64 samples a second, each bin
        ' is 1 Hz wide.
        Assert.True(filter.Taper(64, reals, imaginaries))
        ' Bin 17 lies below the taper and is zeroed.
        Assert.Equal(0.0, reals(17))
        ' Through the taper the gain rises strictly from bin to bin, ending at bin 22 in the pass
        ' band.
        For i As Integer = 18 To 22
            Assert.True(reals(i) > reals(i - 1), "bin " & i)
        Next
        Assert.Equal(1.0, reals(22))
        ' The mirror bin 44 (64 - 20) gets the same gain as bin 20, keeping the spectrum
        ' symmetric.
        Assert.Equal(reals(20), reals(64 - 20))
    End Sub

    <Fact>
    Public Sub TaperFilterRefusesFrequenciesAboveNyquist()
        Dim filter As New TaperFilter(TaperFilterType.LowPass)
        ' 100 Hz lies above the Nyquist frequency of 64 Hz for the 128 samples a second passed
        ' below.
        filter.LowFrequency = 100
        filter.TransitionBand = 4
        Dim reals(127) As Double
        Dim imaginaries(127) As Double
        Assert.Throws(Of mellarex.Dsp.BaseException)(Sub() filter.Taper(128, reals, imaginaries))
    End Sub

End Class
