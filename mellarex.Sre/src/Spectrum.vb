Imports System.ComponentModel
Imports mellarex.Support.BaseSupport
Imports mellarex.Dsp
Imports mellarex.Configuration.ConfigurationManager


''' <summary>
''' Handles the Spectrum related properties.
''' </summary>
''' <history>
''' 1.1.06  created.
'''</history>
Partial Public Class Spectrum

    Inherits BaseClass

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New(ByVal parentSensor As Sensor)
        ' Chains to the specific constructor with "Spectrum" as the instance name, so the spectrum
        ' accumulator and sensor link are set up in one place only.
        MyClass.New("Spectrum", parentSensor)
    End Sub

    ''' <summary>
    ''' Specific constructor.
    ''' </summary>
    Public Sub New(ByVal instanceName As String, ByVal parentSensor As Sensor)

        ' The base class receives the instance name before any spectrum state is created.
        MyBase.New(instanceName)
        ' The parent sensor supplies the sampling rate that FrequencyRange, InRange,
        ' PrepareForNewTest and the range checks depend on; those members dereference it, so it
        ' must not be Nothing while they are used.
        Me._sensor = parentSensor
        ' This instance owns the power spectrum accumulator and releases it in Dispose; every
        ' accumulate, peak, magnitude and resonance computation goes through it.
        Me._powerSpectrum = New mellarex.Dsp.PowerSpectrum(New mellarex.Dsp.MixedRadixFft)

    End Sub

    ''' <summary>
    ''' Handles the properties updated event.
    ''' </summary>
    Public Delegate Sub PropertiesUpdatedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Raised when properties values where updated.
    ''' </summary>
    Public Event PropertiesUpdated As PropertiesUpdatedEventHandler

    ''' <summary>
    ''' Release allocated resources.
    ''' </summary>
    ''' <remarks>
    ''' Executes in two distinct scenarios.
    '''             <para>
    '''             1. <paramref name="disposing">True</paramref> indicates that the
    '''             method is called from user code and managed and unmanaged resources are
    '''             disposed.</para><para>
    '''             2. <paramref name="disposing">False</paramref> indicates that the
    '''             method is called by the runtime from inside the object finalize and only
    '''             unmanaged resources can be disposed.</para>
    '''             <para>
    '''             Managed and unmanaged resources can be disposed when 
    '''             <paramref name="disposing">True</paramref>.  Only unmanaged resources 
    '''             can be disposed when <paramref name="disposing">False</paramref>.
    '''             </para>
    '''             <para>
    '''             It is not a good practice to refer to other inner managed object,
    '''             since they might have been already finalized and disposed.
    '''             </para>
    '''             <para>
    '''             When a child class overrides <see cref="Dispose(Boolean)">Dispose()</see>, it must
    '''             call the <see cref="Dispose(Boolean)">Dispose()</see> method of the base class.
    '''             </para>
    ''' </remarks>
    ''' <param name="disposing">
    ''' True if called from user code; False if called by the runtime from inside
    ''' the class finalize. 
    ''' </param>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class is disposed even if releasing the spectrum
        ' throws.
        Try
            ' The disposed flag makes repeated calls do nothing here, while the base Dispose still
            ' runs each time.
            If Not Me.disposed Then
                ' If disposing equals true, dispose all managed 
                ' and unmanaged resources.
                If disposing Then

                    ' Dispose spectrum. Uses reference counting, so 
                    ' may not actually release the object.
                    If Me._powerSpectrum IsNot Nothing Then
                        ' After this, _powerSpectrum is Nothing, so later calls to Accumulate,
                        ' DensitiesLength, HasSpectrumData or the resonance members would raise a
                        ' NullReferenceException.
                        Me._powerSpectrum.Dispose()
                        Me._powerSpectrum = Nothing
                    End If

                    ' Dispose managed resources.
                    Me._sensor = Nothing

                    ' Let object know that Dispose has already been called.
                    System.GC.SuppressFinalize(Me) ' Take this object off the finalization(Queue) and prevent finalization code for this object from executing a second time.

                End If

                ' Release unmanaged resources. If disposing is false,
                ' only the following code is executed.


                ' Note that this is not :If disposing Then"
                ' Note that this is not thread safe.

                Me.disposed = True

            End If
        Finally
            ' Invoke the base class dispose method
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' True if disposed.
    ''' </summary>
    Private disposed As Boolean

#End Region

#Region " I Configurable "

    ''' <summary>
    ''' Set by every resonance setting setter when a value really changes; cleared by ReadMetafile
    ''' and WriteMetafile.
    ''' </summary>
    Private _metafileSettingsChanged As Boolean
    ''' <summary>
    ''' True if metafile settings changed.
    ''' </summary>
    Public ReadOnly Property MetafileSettingsChanged() As Boolean
        Get
            Return Me._metafileSettingsChanged
        End Get
    End Property

    ''' <summary>
    ''' Set by the same setters as the metafile flag. Only WriteSettings and the two variant readers
    ''' clear it, so it decides whether WriteSettings writes anything at all.
    ''' </summary>
    Private _settingsChanged As Boolean
    ''' <summary>
    ''' True if settings changed.
    ''' </summary>
    Public ReadOnly Property SettingsChanged() As Boolean
        Get
            Return Me._settingsChanged
        End Get
    End Property

    ''' <summary>
    ''' Reads settings from an .ini file.
    ''' </summary>
    ''' <param name="iniScriber"></param>
    Public Overloads Sub ReadMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' The null check runs before anything is read, so no setting is half-applied when the
        ' argument is missing.
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' The current value is used as the default, so a missing key leaves the filter type
        ' unchanged. Each following setting is read the same way: set the default, then the name,
        ' then read the value.
        iniScriber.DefaultValue = Me.ResonanceFilterType.ToString()
        iniScriber.SettingName = resonanceFilterTypeSettingName
        Dim value As String = iniScriber.SettingValue.ToString().Trim()
        ' IsDefined matches names exactly, although Parse ignores case. A stored name that matches
        ' a member only by a different case, or any unknown text, falls back to None and turns the
        ' resonance filter off.
        If System.Enum.IsDefined(GetType(mellarex.Dsp.TaperFilterType), value) Then
            Me.ResonanceFilterType = CType(System.Enum.Parse(GetType(mellarex.Dsp.TaperFilterType), value, True), mellarex.Dsp.TaperFilterType)
        Else
            Me.ResonanceFilterType = mellarex.Dsp.TaperFilterType.None
        End If

        iniScriber.DefaultValue = Me.ResonanceFilterLowFrequency
        iniScriber.SettingName = resonanceFilterLowFrequencySettingName
        ' The stored value goes through Convert with the application culture, so the filter and
        ' band frequencies are read back as the Single or Double values the properties hold.
        Me.ResonanceFilterLowFrequency = Convert.ToSingle(iniScriber.SettingValue, gopher.CultureInfo)

        iniScriber.DefaultValue = Me.ResonanceFilterHighFrequency
        iniScriber.SettingName = resonanceFilterHighFrequencySettingName
        Me.ResonanceFilterHighFrequency = Convert.ToSingle(iniScriber.SettingValue, gopher.CultureInfo)

        iniScriber.DefaultValue = Me.ResonanceFilterTransitionBand
        iniScriber.SettingName = resonanceFilterTransitionBandSettingName
        Me.ResonanceFilterTransitionBand = Convert.ToSingle(iniScriber.SettingValue, gopher.CultureInfo)

        iniScriber.DefaultValue = Me.ResonanceBandLowFrequency
        iniScriber.SettingName = resonanceBandLowFrequencySettingName
        Me.ResonanceBandLowFrequency = Convert.ToDouble(iniScriber.SettingValue, gopher.CultureInfo)

        iniScriber.DefaultValue = Me.ResonanceBandHighFrequency
        iniScriber.SettingName = resonanceBandHighFrequencySettingName
        Me.ResonanceBandHighFrequency = Convert.ToDouble(iniScriber.SettingValue, gopher.CultureInfo)

        ' This only warns; the values are kept. A band of 120 to 122 Hz warns here, and
        ' RelativeResonancePower may later throw for the same band.
        If Me.ResonanceBandHighFrequency <= Me.ResonanceBandLowFrequency + 2 Then
            gopher.LogShowWarning("The high frequency of the resonance warning band must exceed the low frequency.")
        End If

        iniScriber.DefaultValue = Me.ResonanceWarningLimen
        iniScriber.SettingName = resonanceWarningLimenSettingName
        ' The warning limen keeps its fraction because it is read through ToSingle and not
        ' ToInt32.
        Me.ResonanceWarningLimen = Convert.ToSingle(iniScriber.SettingValue, gopher.CultureInfo)

        ' Values just read count as saved, so only the metafile flag is cleared; _settingsChanged
        ' stays set if any setter saw a different value.
        Me._metafileSettingsChanged = False

    End Sub

    ''' <summary>
    ''' Sets settings from an .ini file.
    ''' </summary>
    ''' <param name="iniScriber"></param>
    Public Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' The check runs before ReadMetafile so that the error names this method's argument.
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' The resonance settings are read first, and the frequency range after them from the same
        ' scriber.
        Me.ReadMetafile(iniScriber)

        iniScriber.DefaultValue = Me.FrequencyRange
        iniScriber.SettingName = frequencyRangeSettingName
        ' The FrequencyRange setter validates the value: anything outside 10 Hz to half the
        ' sampling rate is replaced and logged as a warning.
        Me.FrequencyRange = Convert.ToSingle(iniScriber.SettingValue, gopher.CultureInfo)

        ' The fields are cleared directly and not through the setters, which would ignore a change
        ' of 0.001 or less.
        Me._peakFrequency = 0
        Me._peakAmplitude = 0

        ' If reading changed any resonance setting, the values are written straight back through
        ' WriteSettings. Otherwise nothing is written.
        Me.WriteSettings(iniScriber)

    End Sub

    ''' <summary>
    ''' These key names identify the values in existing INI files; renaming one makes old files fall
    ''' back to the current values on read.
    ''' </summary>
    Private Const frequencyRangeSettingName As String = "Spectrum Frequency Range"
    Private Const resonanceFilterHighFrequencySettingName As String = "Resonance Filter High Frequency"
    Private Const resonanceFilterLowFrequencySettingName As String = "Resonance Filter Low Frequency"
    Private Const resonanceFilterTransitionBandSettingName As String = "Resonance Filter Transition Band"
    Private Const resonanceFilterTypeSettingName As String = "Resonance Filter Type"
    Private Const resonanceBandLowFrequencySettingName As String = "Resonance Band Low Frequency"
    Private Const resonanceBandHighFrequencySettingName As String = "Resonance Band High Frequency"
    Private Const resonanceWarningLimenSettingName As String = "Resonance Warning Limen"

    ''' <summary>
    ''' Writes setting.
    ''' </summary>
    ''' <param name="iniScriber"></param>
    ''' <remarks></remarks>
    Public Overloads Sub WriteMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' Every resonance setting is written without checking the change flags; WriteSettings is
        ' the variant that checks them.
        iniScriber.SettingName = resonanceFilterTypeSettingName
        iniScriber.SettingValue = Me.ResonanceFilterType.ToString()

        iniScriber.SettingName = resonanceFilterLowFrequencySettingName
        ' The backing fields hold the same values the properties return, so writing either gives
        ' the same result.
        iniScriber.SettingValue = Me._resonanceFilterLowFrequency

        iniScriber.SettingName = resonanceFilterHighFrequencySettingName
        iniScriber.SettingValue = Me._resonanceFilterHighFrequency

        iniScriber.SettingName = resonanceFilterTransitionBandSettingName
        iniScriber.SettingValue = Me.ResonanceFilterTransitionBand

        iniScriber.SettingName = resonanceBandLowFrequencySettingName
        iniScriber.SettingValue = Me.ResonanceBandLowFrequency

        iniScriber.SettingName = resonanceBandHighFrequencySettingName
        iniScriber.SettingValue = Me.ResonanceBandHighFrequency

        iniScriber.SettingName = resonanceWarningLimenSettingName
        iniScriber.SettingValue = Me.ResonanceWarningLimen

        ' Only the metafile flag is cleared here; WriteSettings clears _settingsChanged itself.
        Me._metafileSettingsChanged = False

    End Sub

    ''' <summary>
    ''' Writes settings to the Ini file only if changed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
        ' The frequency range setter never sets this flag, so a changed range is saved only when
        ' some resonance setting has changed too.
        If Me._settingsChanged Then

            Me.WriteMetafile(iniScriber)

            iniScriber.SettingName = frequencyRangeSettingName
            ' The frequency range is written after the metafile settings, under its own key, in
            ' the same section the scriber currently points to.
            iniScriber.SettingValue = Me._frequencyRange

            Me._settingsChanged = False

        End If
    End Sub

#End Region

#Region " READ/WRITE VARIANTS "

    ''' <summary>
    ''' Reads the sensor variants.
    ''' </summary>
    Public Function ReadSensorVariants(ByVal reader As System.IO.BinaryReader, _
        ByVal ini As mellarex.Configuration.IniSettings.Scriber, ByVal manager As FileManager, _
        ByVal ignoreData As Boolean) As Boolean
        ' All three arguments are checked before anything is read from the stream.
        If reader Is Nothing Then Throw New ArgumentNullException("reader")
        If ini Is Nothing Then Throw New ArgumentNullException("ini")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")

        ' backward compatibility from version 9.1 to Version 5.65
        Me.FrequencyRange = reader.ReadSingle()
        ' The three Single values are always read, even when ignoreData is True or there is no
        ' spectrum, so the reader is left past this block for whatever is read next.
        Dim lowFrequency As Single = reader.ReadSingle()
        Dim highFrequency As Single = reader.ReadSingle()

        ' hasSpectrum is set by ReadTestVariants, so that must have run first for the peak
        ' amplitude to be rescaled here.
        If ignoreData OrElse Not Me.hasSpectrum Then Return True

        Dim window As New mellarex.Dsp.BlackmanTaperWindow()
        ' round number of epoch time
        window.Create(Convert.ToInt32(manager.Test.DirectMountSensor.SamplingRate * gopher.Test.DirectMountSensor.EpochDuration))
        ' The peak amplitude from the file is divided by the Blackman window power and
        ' square-rooted, turning a stored power value into an amplitude. The window length is the
        ' number of samples per epoch, for example 1000 Hz times 5 s gives 5000.
        Me.PeakAmplitude = System.Math.Sqrt(Me.PeakAmplitude / window.Power)

        ' When the chart takes its limits from metadata, the band read from the file only moves
        ' the stream and is not shown.
        If Not gopher.SpectrumChart.UsingMetadata Then
            gopher.SpectrumChart.AbscissaLow = lowFrequency
            ' Each AutoValueR keeps the chart's current AutoScale setting and replaces only the
            ' limit value.
            gopher.SpectrumChart.AbscissaMin = New mellarex.Drawing.AutoValueR(0, gopher.SpectrumChart.AbscissaMin.AutoScale)
            gopher.SpectrumChart.AbscissaMax = New mellarex.Drawing.AutoValueR(highFrequency, gopher.SpectrumChart.AbscissaMax.AutoScale)
            gopher.SpectrumChart.OrdinateMin = New mellarex.Drawing.AutoValueR(0, gopher.SpectrumChart.OrdinateMin.AutoScale)
            ' The upper ordinate limit is the rescaled peak amplitude, so the peak fills the chart
            ' height.
            gopher.SpectrumChart.OrdinateMax = New mellarex.Drawing.AutoValueR(Me.PeakAmplitude, gopher.SpectrumChart.OrdinateMax.AutoScale)
            ' The legacy chart variants are read from the "SRE" section, so the scriber's section
            ' changes as a side effect of this call.
            ini.SectionName = "SRE"
            gopher.SpectrumChart.ReadLegacyVariants(ini)
        End If

        ' Values just loaded from a file are not counted as user changes.
        Me._settingsChanged = False

        Return True

    End Function

    ''' <summary>
    ''' True when the last ReadTestVariants found a positive peak frequency or a live acquisition
    ''' computed the peak. It gates the legacy amplitude scaling and both peak captions.
    ''' </summary>
    Private hasSpectrum As Boolean

    Private Const windowTypeLength As Integer = 16

    ''' <summary>
    ''' Reads sensor variants from the metadata that is unique to the test session.
    ''' </summary>
    ''' <param name="reader"></param>
    Public Function ReadTestVariants(ByVal reader As System.IO.BinaryReader, _
        ByVal ini As mellarex.Configuration.IniSettings.Scriber, _
    ByVal ignoreData As Boolean) As Boolean
        If reader Is Nothing Then Throw New ArgumentNullException("reader")
        If ini Is Nothing Then Throw New ArgumentNullException("ini")

        ' The peak frequency and amplitude are read in this order from the stream, and both are
        ' read whatever ignoreData is.
        Dim peakFrequency As Single = reader.ReadSingle()
        Dim peakAmplitude As Single = reader.ReadSingle()

        ' skipping none? sometimes has 0 frequency

        If peakFrequency > 0 Then
            ' The values go through the setters, so a change of 0.001 or less from the current
            ' value is not stored.
            Me.hasSpectrum = True
            Me.PeakFrequency = peakFrequency
            Me.PeakAmplitude = peakAmplitude
        Else
            ' A zero or negative frequency means there is no spectrum in the file, and both the
            ' peak and the captions are cleared.
            Me.hasSpectrum = False
            Me.PeakFrequency = 0
            Me.PeakAmplitude = 0
        End If

        Me._settingsChanged = False

        ' This expression is True for either value of ignoreData, so callers always see success.
        Return Not ignoreData OrElse True

    End Function

    ''' <summary>
    ''' Reads the densities into the data block.
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <param name="manager"></param>
    Public Function ReadDensities(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Boolean

        ' Both arguments are checked before any bytes are read.
        If reader Is Nothing Then Throw New ArgumentNullException("reader")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")

        Dim densities() As Double
        Dim scaleFactor As Double
        Dim window As New mellarex.Dsp.BlackmanTaperWindow()
        ' round number of epoch time
        window.Create(Convert.ToInt32(manager.Test.SamplingRate * manager.Test.DirectMountSensor.EpochDuration))
        ' The number of stored bins is FrequencyRange multiplied by EpochDuration, plus one, rounded
        ' by Convert.ToInt32. For example, 250 Hz and 1 s give 251 values.
        Dim lastFrequencyIndex As Integer = Convert.ToInt32(Me.FrequencyRange * manager.Test.DirectMountSensor.EpochDuration + 1)
        ' Exactly lastFrequencyIndex Single values are taken from the reader, which leaves it
        ' right after the density block.
        Dim spectrumData As Single() = FileManager.ReadSingle(reader, lastFrequencyIndex)

        scaleFactor = 1 / window.Power
        ' The array holds one entry per stored bin, with indexes 0 to lastFrequencyIndex minus 1.
        ReDim densities(lastFrequencyIndex - 1)
        ' Only the zero-frequency bin is doubled; all other bins are multiplied by the inverse
        ' window power alone.
        densities(0) = 2 * scaleFactor * spectrumData(0)
        ' The loop counter is Int16, so a block with more than 32768 bins makes Convert.ToInt16
        ' throw OverflowException.
        For index As Int16 = 1 To Convert.ToInt16(lastFrequencyIndex - 1)
            densities(index) = scaleFactor * spectrumData(index)
        Next

        ' The scaled densities replace the accumulator contents, with the test's epoch count as
        ' the number of averages, so later peak and resonance queries work on file data just as on
        ' acquired data.
        Me._powerSpectrum.CopyToDensities(densities, manager.Test.EpochCount, densities.Length)

        Return True

    End Function

#End Region

#Region " PROCESS "

    ''' <summary>
    ''' Accumulates the spectrum (not yet averaging).
    ''' </summary>
    ''' <param name="pressures"></param>
    ''' <remarks></remarks>
    Public Sub Accumulate(ByVal pressures() As Double)

        ' Each call appends one epoch; the array length must match the epoch sizes handled below.
        If pressures Is Nothing Then Throw New ArgumentNullException("pressures")

        ' Only two epoch sizes are accepted, each mapped to a fixed transform size: 5000 samples
        ' give 5002 and 1000 samples give 1004.
        Dim dataSize As Integer = pressures.Length
        Dim fftSize As Integer
        If dataSize = 5000 Then
            fftSize = 5002
        ElseIf dataSize = 1000 Then
            fftSize = 1004
        Else
            ' Any other length throws before the accumulator is touched, so no partial epoch is
            ' appended.
            Throw New ArgumentOutOfRangeException("dataSize", dataSize, "Must be 1000 or 5000")
        End If

        ' Transform the data
        Me._powerSpectrum.TransformAppend(pressures, fftSize)

    End Sub

    ''' <summary>
    ''' Computes the pulsation peak.  
    ''' </summary>
    Public Sub ComputePulsationPeak()

        ' With nothing accumulated, the peak keeps its previous values.
        If Not Me.HasSpectrumData Then Return
        ' The search starts at the bin of the chart's low abscissa and runs to the last
        ' accumulated bin, so peaks below the chart's low frequency are ignored.
        Dim peakIndex As Integer = Me._powerSpectrum.PeakIndex(Me.FirstFrequencyIndex, Me.DensitiesLength - 1)
        ' Bins are 1/EpochDuration Hz apart: with 5 s epochs, bin 60 gives 12 Hz.
        Me._peakFrequency = CSng(peakIndex) / gopher.Test.EpochDuration
        ' The fields are written directly, bypassing the setter thresholds, so every new peak is
        ' stored.
        Me._peakAmplitude = Me._powerSpectrum.Magnitude(True, peakIndex)
        Me.hasSpectrum = True

    End Sub


    ''' <summary>
    ''' Returns the number of acquired densities.
    ''' </summary>
    Public Property DensitiesLength() As Integer
        Get
            ' Reads the bin count from the accumulator, which is filled by PrepareForNewTest or
            ' ReadDensities.
            Return Me._powerSpectrum.DensitiesLength
        End Get
        Set(ByVal value As Integer)
            ' Setting the length clears all accumulated data, so it must not be set in the middle
            ' of an acquisition.
            Me._powerSpectrum.Clear(value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the first frequency index corresponding to the low frequency.
    ''' </summary>
    Public Shared ReadOnly Property FirstFrequencyIndex() As Integer
        Get
            ' Convert.ToInt32 rounds halves to the even integer: 5 s times 2 Hz gives bin 10,
            ' while 2.5 s times 1 Hz gives bin 2.
            Return Convert.ToInt32(gopher.Test.EpochDuration * gopher.SpectrumChart.AbscissaLow)
        End Get
    End Property

    ''' <summary>
    ''' The parent sensor passed to the constructor; it is released in Dispose.
    ''' </summary>
    Private _sensor As Sensor

    ''' <summary>
    ''' This parameter defines the spectrum frequency range.
    ''' </summary>
    Private _frequencyRange As Single
    ''' <summary>
    ''' Gets or sets the frequency range for the pulsation spectrum.
    ''' </summary>
    ''' <value>A class member is updated only if the value exceeds a
    ''' threshold value of 0.1 Hz to insure that double values are updated only if
    ''' having a significant change.</value>
    ''' <remarks>
    ''' The number of spectrum samples N thus is given by N = 1+0.5*Fspan*Te instead of N= 1+Fspan*Te
    ''' this creates a problem if we want to read older files unless we check for the version.
    ''' Test  mod 11/20/04
    ''' </remarks>
    Public Property FrequencyRange() As Single
        Get
            ' The getter also repairs the field: any value below 50 Hz, including the initial
            ' zero, becomes a quarter of the sampling rate, for example 250 Hz at 1000 Hz.
            If Me._frequencyRange < 50 Then
                Me._frequencyRange = 0.25F * Me._sensor.SamplingRate
            End If
            Return Me._frequencyRange
        End Get
        Set(ByVal value As Single)
            ' The upper limit is half the sampling rate, so 500 Hz at a sampling rate of 1000 Hz.
            Dim radix As Single = 0.5F * Me._sensor.SamplingRate
            Dim minimumSpanFrequency As Single = 10
            Dim minimumSpanThreshold As Single = 0.1
            ' An out-of-range value is replaced by a quarter of that limit, so 125 Hz at 1000 Hz,
            ' and a warning is logged with the value and the limits.
            If value < minimumSpanFrequency OrElse value > radix Then
                Me.StatusMessage = "Frequency range of {0} is out of range [{1},{2}]."
                Me.StatusMessage = String.Format(gopher.CultureInfo, Me.StatusMessage, value, minimumSpanFrequency, radix)
                gopher.LogShowWarning(Me.StatusMessage)
                Me._frequencyRange = 0.25F * radix
            ElseIf System.Math.Abs(Me._frequencyRange - value) > minimumSpanThreshold Then
                Me._frequencyRange = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns true if has spectrum data.
    ''' </summary>
    Public ReadOnly Property HasSpectrumData() As Boolean
        Get
            ' True once at least one epoch has been accumulated or densities were loaded with a
            ' positive epoch count.
            Return Me._powerSpectrum.AverageCount > 0
        End Get
    End Property

    ''' <summary>
    ''' Returns true if the frequency is in range of the pulsation spectrum.
    ''' </summary>
    Default Public ReadOnly Property InRange(ByVal frequency As Single) As Boolean
        Get
            ' Both bounds are strict: a frequency equal to the chart minimum or to half the
            ' sampling rate counts as out of range.
            If frequency > gopher.SpectrumChart.AbscissaMin.Value AndAlso frequency < 0.5 * Me._sensor.SamplingRate Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the last frequency index corresponding to the high frequency.
    ''' </summary>
    Public Shared ReadOnly Property LastFrequencyIndex() As Integer
        Get
            ' Rounded like FirstFrequencyIndex, but from the chart's maximum abscissa, so the two
            ' indexes follow the current chart limits.
            Return Convert.ToInt32(gopher.Test.EpochDuration * gopher.SpectrumChart.AbscissaMax.Value)
        End Get
    End Property

    ''' <summary>
    ''' Returns spectrums magnitudes.
    ''' </summary>
    Public Function Magnitudes() As Double()
        ' The range of bins returned follows the chart's current abscissa limits.
        Return Me._powerSpectrum.MagnitudesDouble(True, Me.FirstFrequencyIndex, Me.LastFrequencyIndex)
    End Function

    ''' <summary>
    ''' Pulsation peak frequency set by <see cref="ComputePulsationPeak()"/>.
    ''' </summary>
    Private _peakFrequency As Single
    ''' <summary>
    ''' Gets or sets the pulsation spectrum peak frequency.
    ''' </summary>
    ''' <value>A class member is updated only if the value exceeds a
    ''' threshold value of 0.001 Hz to insure that double values are updated only if
    ''' having a significant change.</value>
    ''' <remarks></remarks>
    Public Property PeakFrequency() As Single
        Get
            Return Me._peakFrequency
        End Get
        Set(ByVal value As Single)

            ' Despite its name, this threshold is in hertz and applies to the frequency.
            Dim minimumAmplitudeThreshold As Single = 0.001

            ' check for a significant change
            If value < -minimumAmplitudeThreshold Then
                Me.StatusMessage = "Peak frequency of {0} is out of range -- must be positive."
                Me.StatusMessage = String.Format(gopher.CultureInfo, Me.StatusMessage, value)
                gopher.LogShowWarning(Me.StatusMessage)
            ElseIf System.Math.Abs(Me._peakFrequency - value) > minimumAmplitudeThreshold Then
                Me._peakFrequency = value
            End If

        End Set
    End Property


    ''' <summary>
    ''' Prepares for acquisition of new data.
    ''' </summary>
    Public Sub PrepareForNewTest(ByVal kind As SensorKind, ByVal protocol As Protocol)
        ' The protocol is checked even when the sensor kind alone would skip the spectrum.
        If protocol Is Nothing Then Throw New ArgumentNullException("protocol")
        If kind = SensorKind.Direct AndAlso protocol.MeasuresSre() Then
            ' Setting the length clears the accumulator. The bin count is EpochDuration times the
            ' frequency range plus one, for example 5 s times 250 Hz plus 1 gives 1251. The field
            ' is read directly, so the getter's fallback for values below 50 Hz is not applied
            ' here.
            Me.DensitiesLength = Convert.ToInt32(gopher.Test.EpochDuration * Me._frequencyRange + 1)
            ' flag to remove DC value of the frequency as this does not affect the 
            ' concentration.
            Me._powerSpectrum.IsRemoveMean = True
            ' The FFT is left unscaled during accumulation; ScaleDensities applies the scaling
            ' afterwards.
            Me._powerSpectrum.IsScaleFft = False
            Me._powerSpectrum.TaperWindow = New mellarex.Dsp.BlackmanTaperWindow()
            Me._powerSpectrum.SamplingRate = Me._sensor.SamplingRate
        Else
            ' A zero length leaves no bins to accumulate for non-direct sensors or protocols
            ' without SRE, so HasSpectrumData stays False.
            Me.DensitiesLength = 0
        End If

    End Sub

    ''' <summary>
    ''' In a .NET format string, the section after the semicolon applies to negative numbers, so
    ''' these print as a single space; positive values get one decimal.
    ''' </summary>
    Private Const pulsationFrequencyFormat As String = "0.0;\ "

    ''' <summary>
    ''' The peak frequency label.
    ''' </summary>
    Public ReadOnly Property PeakFrequencyCaption() As String
        Get
            If Me.hasSpectrum Then
                Return Me._peakFrequency.ToString(pulsationFrequencyFormat, gopher.CultureInfo)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Private Const pulsationAmplitudeFormat As String = "0.00"
    ''' <summary>
    ''' The peak amplitude label.
    ''' </summary>
    Public ReadOnly Property PeakAmplitudeCaption() As String
        Get
            If Me.hasSpectrum Then
                ' The amplitude is shown with two decimals in the application's culture.
                Return Me._peakAmplitude.ToString(pulsationAmplitudeFormat, gopher.CultureInfo)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Pulsation peak amplitude set by <see cref="ComputePulsationPeak()"/>.
    ''' </summary>
    Private _peakAmplitude As Double
    ''' <summary>
    ''' Properties peak amplitude.
    ''' </summary>
    ''' <remarks>
    ''' Use this property to init the peak amplitude by setting the property value to zero.
    ''' The property value is updated only if it changed significantly thus helping ignoring
    ''' spurious values.
    ''' </remarks>
    ''' <value>A class member is updated only if the value exceeds a
    ''' threshold value of 0.001 to insure that double values are updated only if
    ''' having a significant change.</value>
    Public Property PeakAmplitude() As Double
        Get
            Return Me._peakAmplitude
        End Get
        Set(ByVal value As Double)

            ' Unlike the frequency setter, any negative value is rejected here, not only values
            ' below -0.001.
            Dim minimumAmplitudeThreshold As Single = 0.001

            ' check for a significant change
            If value < 0 Then
                Me.StatusMessage = "Peak amplitude of {0} is out of range -- must be positive."
                Me.StatusMessage = String.Format(gopher.CultureInfo, Me.StatusMessage, value)
                gopher.LogShowWarning(Me.StatusMessage)
            ElseIf System.Math.Abs(Me._peakAmplitude - value) > minimumAmplitudeThreshold Then
                Me._peakAmplitude = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Factor out unnecessary ffT scaling
    ''' </summary>
    Public Sub ScaleDensities()
        ' Must run after accumulation, because PrepareForNewTest turns off FFT scaling.
        Me._powerSpectrum.Scale()
    End Sub

    Private _powerSpectrum As mellarex.Dsp.PowerSpectrum

    ''' <summary>
    ''' Writes the averaged densities in the layout <see cref="ReadDensities"/> reads: one Single per
    ''' bin up to the frequency range, divided by the inverse window power and the zero-frequency
    ''' bin halved.
    ''' </summary>
    Public Sub WriteDensities(ByVal writer As System.IO.BinaryWriter, ByVal manager As FileManager)
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")
        Dim window As New mellarex.Dsp.BlackmanTaperWindow()
        window.Create(Convert.ToInt32(manager.Test.SamplingRate * manager.Test.DirectMountSensor.EpochDuration))
        Dim lastFrequencyIndex As Integer = Convert.ToInt32(Me.FrequencyRange * manager.Test.DirectMountSensor.EpochDuration + 1)
        For index As Integer = 0 To lastFrequencyIndex - 1
            Dim density As Double = 0
            If index < Me._powerSpectrum.DensitiesLength Then
                density = Me._powerSpectrum.Magnitude(True, index) ^ 2 * window.Power
                If index = 0 Then density /= 2
            End If
            writer.Write(Convert.ToSingle(density))
        Next
    End Sub

    ''' <summary>Writes the spectrum variants that <see cref="ReadTestVariants"/> reads.</summary>
    Public Sub WriteTestVariants(ByVal writer As System.IO.BinaryWriter)
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        writer.Write(Me._peakFrequency)
        writer.Write(Convert.ToSingle(Me._peakAmplitude))
    End Sub

    ''' <summary>
    ''' Shows the properties form.
    ''' </summary>
    ''' <remarks>
    ''' Use this method to show the dialog allowing the user to set the properties.
    ''' </remarks>
    Public Sub ShowProperties()

        ' prompt for the properties
        If SpectrumProperties.DefInstance.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' Listeners are told only when the dialog closes with OK; cancelling raises nothing.
            RaiseEvent PropertiesUpdated(Me, New System.EventArgs())
        End If

    End Sub

    Private _variantsChanged As Boolean
    ''' <summary>
    ''' True if variants changed.
    ''' </summary>
    Public ReadOnly Property VariantsChanged() As Boolean
        Get
            Return Me._variantsChanged
        End Get
    End Property

#End Region

#Region " RESONANCE INTERFERENCE AREA PROCESSING "

    ''' <summary>
    ''' Returns the relative resonance power for pulsation that is higher than the 
    ''' average pulsation.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RelativeResonancePower() As Double
        Get

            ' The ratio is zero when the protocol measures no SRE or when nothing has been
            ' accumulated.
            If Not gopher.Test.Protocol.MeasuresSre() Or Not Me.HasSpectrumData Then
                Return 0
            Else

                ' Find the resonance power in the resonance band
                Dim lowFrequencyIndex As Integer = Convert.ToInt32(Me.ResonanceBandLowFrequency * gopher.Test.EpochDuration)
                ' The band edges become bin indexes: 120 to 240 Hz with 5 s epochs give 600 and
                ' 1200.
                Dim highFrequencyIndex As Integer = Convert.ToInt32(Me.ResonanceBandHighFrequency * gopher.Test.EpochDuration)
                ' Unlike ReadMetafile, this throws. A 120 to 120.3 Hz band at 5 s gives bins 600
                ' and 602, since 601.5 rounds to the even 602, which fails the check. The
                ' exception also reaches ResonanceWarning.
                If highFrequencyIndex <= lowFrequencyIndex + 2 Then
                    Throw New BaseException("The high frequency of the resonance warning band must exceed the low frequency.")
                End If

                ' Total power is summed from the chart's low-frequency bin upward, which leaves
                ' out bins below the chart's low frequency.
                Dim totalPower As Double = Me._powerSpectrum.TotalPower(Me.FirstFrequencyIndex)

                ' compute relative power away from zero.
                If totalPower > 0 Then

                    Dim resonancePower As Double = Me._powerSpectrum.TotalPower(lowFrequencyIndex, highFrequencyIndex)

                    ' find the per frequency bandwidth
                    Dim noisePower As Double = totalPower * gopher.Test.EpochDuration / (Me._powerSpectrum.DensitiesLength - Me.FirstFrequencyIndex)

                    ' compute the relative power percent change within the resonance frequency band
                    Dim resonanceBandPower As Double = resonancePower / (Me.ResonanceBandHighFrequency - Me.ResonanceBandLowFrequency)
                    Return resonanceBandPower / noisePower

                Else

                    ' A spectrum with no power gives a ratio of zero, which also avoids dividing
                    ' by zero.
                    Return 0

                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a warning if the pulsation harmonics in the resonance frequency band
    ''' exceeds the limen.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property ResonanceWarning() As String
        Get
            ' The same guards as in RelativeResonancePower, so an empty string means either no SRE
            ' measurement or no data.
            If Not gopher.Test.Protocol.MeasuresSre() Or Not Me.HasSpectrumData Then
                Return String.Empty
            Else
                Dim residualValue As Double = Me.RelativeResonancePower
                ' With the default limen of 0.2, the example ratio of 0.248 produces the warning.
                If residualValue > Me.ResonanceWarningLimen Then
                    Dim msg As String = "Warning!  Signals {0:0.0##} times higher than average are present at the Resonance Frequency Band between {1:0}-{2:0}Hz. These signals could be due to excited or resonating gauge lines in which case the reported SRE is larger than the true SRE.  This can be corrected by filtering out resonance signals using a filter with a stop band that covers the resonance peaks in the Resonance Frequency Band. Filter settings are in the SRE Options tab of the Options tab."
                    ' The ratio is shown with one to three decimals, and the band edges as whole
                    ' hertz.
                    msg = String.Format(gopher.CultureInfo, msg, residualValue, Me.ResonanceBandLowFrequency, Me.ResonanceBandHighFrequency)
                    Return msg
                Else
                    Return String.Empty
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default warning ratio, used until ReadMetafile loads a stored value.
    ''' </summary>
    Private _resonanceWarningLimen As Single = 0.2
    ''' <summary>
    ''' Limen for warning about higher level pulsation at the Resonance Frequency Band. 
    ''' </summary>
    Public Property ResonanceWarningLimen() As Single
        Get
            Return Me._resonanceWarningLimen
        End Get
        Set(ByVal value As Single)
            ' Changes of 0.001 or less are ignored; a real change marks both the metafile and the
            ' settings as changed.
            If System.Math.Abs(Me._resonanceWarningLimen - value) > 0.001 Then
                Me._resonanceWarningLimen = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default band starts at 120 Hz; changes of 0.1 Hz or less are ignored.
    ''' </summary>
    Private _resonanceBandLowFrequency As Double = 120
    ''' <summary>
    ''' Frequency range for the Resonance Warning Band.
    ''' </summary>
    Public Property ResonanceBandLowFrequency() As Double
        Get
            Return Me._resonanceBandLowFrequency
        End Get
        Set(ByVal value As Double)
            If System.Math.Abs(Me._resonanceBandLowFrequency - value) > 0.1 Then
                Me._resonanceBandLowFrequency = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default band ends at 240 Hz, giving a 120 Hz wide band with the default low edge.
    ''' </summary>
    Private _resonanceBandHighFrequency As Double = 240
    ''' <summary>
    ''' Frequency range for the Resonance Warning Band.
    ''' </summary>
    Public Property ResonanceBandHighFrequency() As Double
        Get
            Return Me._resonanceBandHighFrequency
        End Get
        Set(ByVal value As Double)
            If System.Math.Abs(Me._resonanceBandHighFrequency - value) > 0.1 Then
                Me._resonanceBandHighFrequency = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Apply resonance filter before SRE calculation.
    ''' </summary>
    Public Function ApplyResonanceSreFilter(ByVal voltages() As Single) As Single()

        If voltages Is Nothing Then Throw New ArgumentNullException("voltages")
        ' With no filter type set, the caller's own array is returned unchanged.
        If Me.ResonanceFilterType = Dsp.TaperFilterType.None Then
            ' if no filter return the input data.
            Return voltages
        End If
        Dim dataSize As Integer = voltages.Length
        Dim fftSize As Integer
        Dim workData() As Single = New Single() {}
        ' The same two epoch sizes and transform sizes as in Accumulate; other lengths throw
        ' before any work is done.
        If dataSize = 5000 Then
            fftSize = 5002
        ElseIf dataSize = 1000 Then
            fftSize = 1004
        Else
            Throw New ArgumentOutOfRangeException("dataSize", dataSize, "Must be 1000 or 5000")
        End If
        ReDim workData(fftSize - 1)
        voltages.CopyTo(workData, 0)
        ' The padding repeats the last sample: for 1000 samples, entries 1000 to 1003 all hold
        ' sample 999.
        For index As Integer = dataSize To fftSize - 1
            workData(index) = workData(index - 1)
        Next
        Dim waveSpectrum As New Dsp.Spectrum(New mellarex.Dsp.MixedRadixFft)
        With waveSpectrum
            .IsRemoveMean = True
            ' The sampling rate given to the filter is the sensor's rate.
            .SamplingRate = Me._sensor.SamplingRate
            .TaperFilter = New TaperFilter(Me.ResonanceFilterType)
            .TaperFilter.HighFrequency = Me.ResonanceFilterHighFrequency
            .TaperFilter.LowFrequency = Me.ResonanceFilterLowFrequency
            .TaperFilter.TransitionBand = Me.ResonanceFilterTransitionBand
            ' Filtering works in place on the padded work array.
            .Filter(workData)
        End With

        ' Only the first dataSize filtered values are copied back, overwriting the caller's array,
        ' which is also the return value.
        For index As Integer = 0 To dataSize - 1
            voltages(index) = workData(index)
        Next

        Return voltages

    End Function

    ''' <summary>
    ''' The default is the enum's zero value; a stored name that is not recognised sets None, which
    ''' turns the filter off.
    ''' </summary>
    Private _resonanceFilterType As mellarex.Dsp.TaperFilterType
    ''' <summary>
    ''' Type of resonance filter.
    ''' </summary>
    Public Property ResonanceFilterType() As mellarex.Dsp.TaperFilterType
        Get
            Return Me._resonanceFilterType
        End Get
        Set(ByVal value As mellarex.Dsp.TaperFilterType)
            ' Only a different enum value marks the settings as changed.
            If Not _resonanceFilterType.Equals(value) Then
                Me._resonanceFilterType = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Minimum resonance filter frequency. This is set to limit the SRE calculate
    ''' to frequencies above the 2 Hz artifacts.
    ''' </summary>
    Public Const MinimumResonanceFilterFrequency As Single = 2

    ''' <summary>
    ''' The default filter high edge is 200 Hz; with the 180 Hz default low edge, the default stop
    ''' range is 180 to 200 Hz.
    ''' </summary>
    Private _resonanceFilterHighFrequency As Single = 200
    ''' <summary>
    ''' Resonance filter frequency.
    ''' </summary>
    Public ReadOnly Property ResonanceFilterHighFrequencyCaption() As String
        Get
            ' A zero or negative frequency gives an empty caption.
            If Me._resonanceFilterHighFrequency > 0 Then
                Return Me._resonanceFilterHighFrequency.ToString(pulsationFrequencyFormat, gopher.CultureInfo)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Property ResonanceFilterHighFrequency() As Single
        Get
            Return Me._resonanceFilterHighFrequency
        End Get
        Set(ByVal value As Single)
            Dim threshold As Single = 0.1
            ' Changes of 0.1 Hz or less are ignored, and neither change flag is set for them.
            If (System.Math.Abs(Me._resonanceFilterHighFrequency - value)) > threshold Then
                Me._resonanceFilterHighFrequency = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The default low edge of the filter; it is also the field's initial value.
    ''' </summary>
    Private Const defaultLowResonanceFilterFrequency As Single = 180
    Private _resonanceFilterLowFrequency As Single = defaultLowResonanceFilterFrequency
    ''' <summary>
    ''' Resonance filter frequency.
    ''' </summary>
    Public Property ResonanceFilterLowFrequency() As Single
        Get
            Return Me._resonanceFilterLowFrequency
        End Get
        Set(ByVal value As Single)
            Dim threshold As Single = 0.1
            ' The same 0.1 Hz threshold as the high edge; a real change marks both the metafile
            ' and the settings as changed.
            If (System.Math.Abs(Me._resonanceFilterLowFrequency - value)) > threshold Then
                Me._resonanceFilterLowFrequency = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the resonance filter low frequency.
    ''' </summary>
    Public ReadOnly Property ResonanceFilterLowFrequencyCaption() As String
        Get
            ' Formatted like the peak frequency, with one decimal, and empty for zero or negative
            ' values.
            If Me._resonanceFilterLowFrequency > 0 Then
                Return Me._resonanceFilterLowFrequency.ToString(pulsationFrequencyFormat, gopher.CultureInfo)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Const MinimumResonanceFilterTransitionBand As Single = 5
    ''' <summary>
    ''' The default transition band is 10 Hz and is passed unchanged to the TaperFilter in
    ''' ApplyResonanceSreFilter.
    ''' </summary>
    Private _resonanceFilterTransitionBand As Single = 10
    ''' <summary>
    ''' Resonance filter transition band filter.
    ''' </summary>
    Public Property ResonanceFilterTransitionBand() As Single
        Get
            Return Me._resonanceFilterTransitionBand
        End Get
        Set(ByVal value As Single)
            Dim threshold As Single = 0.1
            ' Changes of 0.1 or less are ignored, like the other filter settings.
            If (System.Math.Abs(Me._resonanceFilterTransitionBand - value)) > threshold Then
                Me._resonanceFilterTransitionBand = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

#End Region

End Class
