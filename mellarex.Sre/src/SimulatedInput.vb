''' <summary>
''' Created simulated input for a test.
''' </summary>
Public NotInheritable Class SimulatedInput

  ''' <summary>
  ''' The constructor is private, so the only instance comes from GetInstance; every simulation
  ''' member is Shared, so the instance itself holds no state.
  ''' </summary>
  Private Sub New()
    MyBase.New()
  End Sub

  ''' <summary>The shared Gopher members this class reads unqualified.</summary>
  Private Shared ReadOnly Property Test() As Test
    Get
      Return Gopher.Test
    End Get
  End Property
  Private Shared ReadOnly Property AppConfigScriber() As mellarex.Configuration.UserPreferences.Scriber
    Get
      Return Gopher.AppConfigScriber
    End Get
  End Property
  Private Shared ReadOnly Property CultureInfo() As Globalization.CultureInfo
    Get
      Return Gopher.CultureInfo
    End Get
  End Property

  Private Shared _instance As SimulatedInput
  Public Shared ReadOnly Property GetInstance() As SimulatedInput
    Get
      ' The instance is created on the first read of GetInstance and returned unchanged on every
      ' later read.
      If _instance Is Nothing Then _instance = New SimulatedInput
      Return SimulatedInput._instance
    End Get
  End Property

  ''' <summary>
  ''' Makes a wave.
  ''' </summary>
  ''' <remarks>
  ''' Uses similar technique as Holcomb (1997, pp20) for making a one minute long 
  ''' acquisition data signal that is composed of sines waves at the heart beat and 
  ''' at the resonance frequency along with Gaussian Gaussian noise.
  ''' </remarks>
  Public Shared Sub MakeAcquisitionData()

    ' The seed is the current clock second, 0 to 59, so two runs started in the same second of a
    ' minute draw the same sequence of deviates.
    Dim uniformDeviate As New System.Random(DateTime.Now.Second)

    ' NextDouble lies in [0,1), so each deviate is uniform in [mean - range/2, mean + range/2);
    ' for example, with mean 60, range 5 and a draw of 0.8, the result is 60 + 5 * 0.3 = 61.5 Hz.
    Dim pulsationDeviate As Double = MeanPulsationFrequency + PulsationFrequencyRange * (uniformDeviate.NextDouble() - 0.5)
    Dim resonanceDeviate As Double = MeanResonanceFrequency + ResonanceFrequencyRange * (uniformDeviate.NextDouble() - 0.5)

    ' This is the phase step per sample in radians: frequency times 2 pi times the epoch length
    ' over the sample count. With 60 Hz, 1 s and 5000 samples the step is about 0.0754 rad.
    Dim frequency1 As Double = pulsationDeviate * 2.0 * Convert.ToSingle(Math.PI) * Test.EpochDuration / Test.EpochSampleCount
    Dim frequency2 As Double = resonanceDeviate * 2.0 * Convert.ToSingle(Math.PI) * Test.EpochDuration / Test.EpochSampleCount

    ' Both oscillators start from the phase saved by the previous call, so successive epochs join
    ' without a jump in the first wave.
    Dim phase1 As Double = initialPhase
    Dim phase2 As Double = initialPhase

    ' This amplitude may be considered zero when the lower port is open.
    Dim openPortAmplitude As Double = MeanPulsationAmplitude + PulsationAmplitudeRange * (uniformDeviate.NextDouble() - 0.5)
    Dim closedPortAmplitude As Double = MeanResonanceAmplitude + ResonanceAmplitudeRange * (uniformDeviate.NextDouble() - 0.5)

    ' This GLE amplitude is only added to the lower port when GLE Occurs.
    Dim gleAmplitude As Double = 2.0 * MeanGleAmplitude * uniformDeviate.NextDouble()

    ' Each pass writes sample i for both sensors, so both sensors' Outputs arrays must already
    ' hold at least EpochSampleCount elements.
    For i As Integer = 0 To Test.EpochSampleCount - 1

      ' The same two-tone oscillation is shared by both sensors; only the noise and the GLE offset
      ' differ between them.
      Dim oscillationDeviate As Double = Convert.ToSingle(openPortAmplitude * Math.Sin(phase1) + closedPortAmplitude * Math.Sin(phase2))

      ' The noise term 2 * NoiseLevel * (u - 0.5) lies in [-NoiseLevel, NoiseLevel), and the
      ' oscillation is subtracted from the mean pressure.
      Dim openPressure As Double = MeanDifferentialPressure + 2 * NoiseLevel * (uniformDeviate.NextDouble() - 0.5) - oscillationDeviate

      With Test.DirectMountSensor
        ' The simulated pressure is passed through the direct sensor's conversion line, and the
        ' result is stored as sample i of its Outputs array.
        .Outputs(i) = .CalibrationLine.TransductionLine.Y(Convert.ToSingle(openPressure))
      End With

      ' The remote sample takes a fresh noise draw and adds the per-epoch GLE offset, which stays
      ' fixed for the whole epoch.
      Dim closedPressure As Double = MeanDifferentialPressure + 2 * NoiseLevel * (uniformDeviate.NextDouble() - 0.5) + gleAmplitude - oscillationDeviate

      ' The remote sensor has outputs only in a test that measures GLE.
      If Test.Protocol.MeasuresGle Then
        With Test.RemoteMountSensor
          .Outputs(i) = .CalibrationLine.TransductionLine.Y(Convert.ToSingle(closedPressure))
        End With
      End If

      ' Sleep(0) gives up the rest of the time slice every 100 samples, so other ready threads can
      ' run during a long epoch.
      If i Mod 100 = 0 Then
        Threading.Thread.Sleep(0)
      End If

      ' The phases grow by a fixed step rather than being computed from i, so the value saved
      ' after the loop continues the wave exactly.
      phase1 += frequency1
      phase2 += frequency2

    Next

    ' Only the first oscillator's phase is kept, and both oscillators start from it on the next
    ' call.
    initialPhase = phase1

  End Sub

#Region " ACQUISITION DATA "

  ''' <summary>
  ''' Class variable used to maintain state.
  ''' </summary>
  ''' <remarks>
  ''' This is used to phase continuity between two successive epochs.
  ''' </remarks>
  Private Shared initialPhase As Double

  ''' <summary>
  ''' A zero value means not yet loaded; the getter then reads the setting once from the application
  ''' configuration.
  ''' </summary>
  Private Shared _meanDifferentialPressure As Single
  ''' <summary>
  ''' The Mean Gauge Pressure.
  ''' </summary>
  Public Shared Property MeanDifferentialPressure() As Single
    Get
      ' AppConfigScriber is shared, so DefaultValue and Key must be set before Value is read. If
      ' the key is missing, the default of 45 is returned. A stored value of zero passes this test
      ' again, so it is re-read on every get.
      If Math.Abs(_meanDifferentialPressure) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(45.0)
        AppConfigScriber.Key = "Simulated Mean Differential Pressure"
        ' The text is parsed with the shared culture; text that is not numeric makes
        ' Convert.ToSingle throw FormatException.
        _meanDifferentialPressure = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      _meanDifferentialPressure = Math.Min(Test.DirectMountSensor.UserHighPressure, Math.Max(0, _meanDifferentialPressure))
      Return _meanDifferentialPressure
    End Get
    Set(ByVal value As Single)
      _meanDifferentialPressure = Math.Min(Test.DirectMountSensor.UserHighPressure, Math.Max(0, value))
    End Set
  End Property

  Private Shared _meanGleAmplitude As Single
  ''' <summary>
  ''' The Mean GLE Amplitude.
  ''' </summary>
  Public Shared Property MeanGleAmplitude() As Single
    Get
      If Math.Abs(_meanGleAmplitude) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(0.1)
        AppConfigScriber.Key = "Simulated Mean GLE Amplitude"
        _meanGleAmplitude = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      _meanGleAmplitude = Math.Min(Test.DirectMountSensor.UserHighPressure - SimulatedInput.MeanDifferentialPressure, Math.Max(0, _meanGleAmplitude))
      Return _meanGleAmplitude
    End Get
    Set(ByVal value As Single)
      _meanGleAmplitude = Math.Min(Test.DirectMountSensor.UserHighPressure - SimulatedInput.MeanDifferentialPressure, Math.Max(0, value))
    End Set
  End Property

  Private Shared _meanPulsationAmplitude As Single
  ''' <summary>
  ''' The Mean Pulsation Amplitude.
  ''' </summary>
  Public Shared Property MeanPulsationAmplitude() As Single
    Get
      If Math.Abs(_meanPulsationAmplitude) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(10)
        AppConfigScriber.Key = "Simulated Mean Pulsation Amplitude"
        _meanPulsationAmplitude = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' Taking the absolute value means a negative configured amplitude acts as the same positive
      ' amplitude.
      _meanPulsationAmplitude = Math.Abs(_meanPulsationAmplitude)
      Return _meanPulsationAmplitude
    End Get
    Set(ByVal value As Single)
      _meanPulsationAmplitude = Math.Abs(value)
    End Set
  End Property

  Private Shared _meanPulsationFrequency As Single
  ''' <summary>
  ''' The Mean Pulsation Frequency (Hz)
  ''' </summary>
  Public Shared Property MeanPulsationFrequency() As Single
    Get
      If Math.Abs(_meanPulsationFrequency) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(60)
        AppConfigScriber.Key = "Simulated Mean Pulsation Frequency"
        _meanPulsationFrequency = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' The frequency is clamped to [1, SamplingRate / 2]; at 5000 samples per second a configured
      ' 3000 becomes 2500, while 60 is kept.
      _meanPulsationFrequency = Convert.ToSingle(Math.Min(Math.Max(1, _meanPulsationFrequency), 0.5 * Test.SamplingRate))
      Return _meanPulsationFrequency
    End Get
    Set(ByVal value As Single)
      _meanPulsationFrequency = Convert.ToSingle(Math.Min(Math.Max(1, value), 0.5 * Test.SamplingRate))
    End Set
  End Property

  Private Shared _meanResonanceAmplitude As Single
  ''' <summary>
  ''' The Mean Resonance Amplitude.
  ''' </summary>
  Public Shared Property MeanResonanceAmplitude() As Single
    Get
      If Math.Abs(_meanResonanceAmplitude) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(10)
        AppConfigScriber.Key = "Simulated Mean Resonance Amplitude"
        _meanResonanceAmplitude = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' As with the pulsation amplitude, a negative value is stored as its magnitude.
      _meanResonanceAmplitude = Math.Abs(_meanResonanceAmplitude)
      Return _meanResonanceAmplitude
    End Get
    Set(ByVal value As Single)
      _meanResonanceAmplitude = Math.Abs(value)
    End Set
  End Property

  Private Shared _meanResonanceFrequency As Single
  ''' <summary>
  ''' The Mean Resonance Frequency (Hz)
  ''' </summary>
  Public Shared Property MeanResonanceFrequency() As Single
    Get
      If Math.Abs(_meanResonanceFrequency) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(110)
        AppConfigScriber.Key = "Simulated Mean Resonance Frequency"
        _meanResonanceFrequency = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' The clamp is the same as for the pulsation frequency: at least 1 Hz and at most half the
      ' test sampling rate.
      _meanResonanceFrequency = Convert.ToSingle(Math.Min(Math.Max(1, _meanResonanceFrequency), 0.5 * Test.SamplingRate))
      Return _meanResonanceFrequency
    End Get
    Set(ByVal value As Single)
      _meanResonanceFrequency = Convert.ToSingle(Math.Min(Math.Max(1, value), 0.5 * Test.SamplingRate))
    End Set
  End Property

  Private Shared _noiseLevel As Single
  ''' <summary>
  ''' The Noise level.
  ''' </summary>
  Public Shared Property NoiseLevel() As Single
    Get
      If Math.Abs(_noiseLevel) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(0.01)
        AppConfigScriber.Key = "Simulated Noise Level"
        _noiseLevel = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' The noise level is clamped to [0.00001, 0.1], so 0.5 becomes 0.1. After the first get the
      ' stored value is never zero, so the configuration is not read again.
      _noiseLevel = Convert.ToSingle(Math.Min(0.1, Math.Max(0.00001, _noiseLevel)))
      Return _noiseLevel
    End Get
    Set(ByVal value As Single)
      _noiseLevel = Convert.ToSingle(Math.Min(0.1, Math.Max(0.00001, value)))
    End Set
  End Property

  Private Shared _pulsationAmplitudeRange As Single
  ''' <summary>
  ''' Holds the pulsation amplitude range.
  ''' </summary>
  ''' <remarks>
  ''' The pulsation amplitude range.
  ''' </remarks>
  Public Shared Property PulsationAmplitudeRange() As Single
    Get
      If Math.Abs(_pulsationAmplitudeRange) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(10)
        AppConfigScriber.Key = "Simulated Pulsation Amplitude Range"
        _pulsationAmplitudeRange = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' Capping the range at twice the mean keeps mean - range/2 at or above zero; with mean 10
      ' and a configured 30 the range becomes 20, so the drawn amplitude lies in [0, 20).
      _pulsationAmplitudeRange = Math.Min(Math.Abs(_pulsationAmplitudeRange), 2 * MeanPulsationAmplitude)
      Return _pulsationAmplitudeRange
    End Get
    Set(ByVal value As Single)
      _pulsationAmplitudeRange = Math.Min(Math.Abs(value), 2 * MeanPulsationAmplitude)
    End Set
  End Property

  Private Shared _pulsationFrequencyRange As Single
  ''' <summary>
  ''' Holds the pulsation frequency range.
  ''' </summary>
  Public Shared Property PulsationFrequencyRange() As Single
    Get
      If Math.Abs(_pulsationFrequencyRange) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(5)
        AppConfigScriber.Key = "Simulated Pulsation Frequency Range"
        _pulsationFrequencyRange = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' Reading MeanPulsationFrequency here may load and clamp that setting first. The cap keeps
      ' the drawn frequency at or above zero.
      _pulsationFrequencyRange = Math.Min(Math.Abs(_pulsationFrequencyRange), 2 * MeanPulsationFrequency)
      Return _pulsationFrequencyRange
    End Get
    Set(ByVal value As Single)
      _pulsationFrequencyRange = Math.Min(Math.Abs(value), 2 * MeanPulsationFrequency)
    End Set
  End Property

  Private Shared _resonanceAmplitudeRange As Single
  ''' <summary>
  ''' Holds the resonance amplitude range.
  ''' </summary>
  ''' <remarks>
  ''' The resonance amplitude range.
  ''' </remarks>
  Public Shared Property ResonanceAmplitudeRange() As Single
    Get
      If Math.Abs(_resonanceAmplitudeRange) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(10)
        AppConfigScriber.Key = "Simulated Resonance Range"
        _resonanceAmplitudeRange = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      _resonanceAmplitudeRange = Math.Min(Math.Abs(_resonanceAmplitudeRange), 2 * MeanResonanceAmplitude)
      Return _resonanceAmplitudeRange
    End Get
    Set(ByVal value As Single)
      _resonanceAmplitudeRange = Math.Min(Math.Abs(value), 2 * MeanResonanceAmplitude)
    End Set
  End Property

  Private Shared _resonanceFrequencyRange As Single
  ''' <summary>
  ''' Holds the resonance frequency range.
  ''' </summary>
  Public Shared Property ResonanceFrequencyRange() As Single
    Get
      If Math.Abs(_resonanceFrequencyRange) < 1.4E-44F Then
        AppConfigScriber.DefaultValue = Convert.ToSingle(5)
        AppConfigScriber.Key = "Simulated Resonance Frequency Range"
        _resonanceFrequencyRange = Convert.ToSingle(AppConfigScriber.Value, CultureInfo)
      End If
      ' As with the pulsation range, a cap of twice the mean resonance frequency keeps the drawn
      ' resonance frequency non-negative.
      _resonanceFrequencyRange = Math.Min(Math.Abs(_resonanceFrequencyRange), 2 * MeanResonanceFrequency)
      Return _resonanceFrequencyRange
    End Get
    Set(ByVal value As Single)
      _resonanceFrequencyRange = Math.Min(Math.Abs(value), 2 * MeanResonanceFrequency)
    End Set
  End Property

#End Region

End Class
