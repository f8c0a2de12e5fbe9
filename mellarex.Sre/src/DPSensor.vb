Imports mellarex.Dsp.Manager

#Region " DIRECT MOUNT TRANSMITTER or SRE "

''' <summary> A Direct Mount Differential Pressure (DP)/SRE sensor. </summary>
Partial Public Class DPSensor
    Inherits mellarex.Sre.Sensor

#Region " CONSTRUCTORS and DESTRUCTORS "

  ''' <summary> Specialized constructor for use only by derived class. </summary>
  Public Sub New(ByVal instanceName As String)

    ' The base constructor runs first so the base state exists before the calibration line and the
    ' spectrum, which are both handed Me, are created.
    MyBase.New(instanceName)

    ' Replaces the base calibration line with a DPCalibrationLine. The shadowing CalibrationLine
    ' property casts MyBase.CalibrationLine back to DPCalibrationLine, so this assignment is what
    ' lets that cast succeed in every later read, write and pressure property.
    MyBase.CalibrationLine = New DPCalibrationLine(Me)

    ' The spectrum is owned by this sensor and released in Dispose. Most methods call _spectrum
    ' without a null check, so it must exist from here until disposal.
    _spectrum = New Spectrum(Me)

    ' Output is the raw transmitter voltage and the measurand is the differential pressure in
    ' inches of water that the calibration line converts it to.
    OutputName = "Voltage"
    OutputUnits = "Volts"
    MeasurandName = "DP"
    MeasurandUnits = "InH2O"

  End Sub

#Region " IDisposable CONSTRUCTS "

  ''' <summary>Holds the disposed state.</summary>
  Private disposed As Boolean

  ''' <summary> Release managed and unmanaged resources. </summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Try/Finally makes the base Dispose run on every path, including a repeated call and a
    ' failure while disposing the spectrum.
    Try
      ' Permits removing the device.
      If Me.disposed Then
        ' A second call returns here, but the Finally block still passes the call on to the base
        ' class.
        Return
      End If

      ' Managed objects are touched only on the explicit dispose path; the finalizer path
      ' (disposing False) leaves the spectrum alone.
      If disposing Then

        ' Dispose the open objects.
        If _spectrum IsNot Nothing Then
          ' The spectrum is disposed and then cleared so a later call cannot dispose it twice.
          _spectrum.Dispose()
          _spectrum = Nothing
        End If
        ' Take this object off the finalization queue and prevent finalization code from executing a second time.
        GC.SuppressFinalize(Me)
      End If

      ' Release unmanaged resources. If disposing is false, only the following code is executed.

      Me.disposed = True
    Finally
      ' The base class releases its own resources last, after this class's spectrum is gone.
      MyBase.Dispose(disposing)
    End Try
  End Sub

#End Region


#End Region

#Region " SERIALIZATION / DESERIALIZATION "

  ''' <summary>Returns true if the metafiles settings changed.</summary>
  Public Overrides ReadOnly Property MetafileSettingsChanged() As Boolean
    Get
      ' True when either the base sensor or the spectrum reports a metafile change, so a change in
      ' either one triggers a save.
      Return MyBase.MetafileSettingsChanged OrElse Me.Spectrum.MetafileSettingsChanged
    End Get
  End Property

  ''' <summary>Gets the changed state of the settings.</summary>
  ''' <remarks>Use this property to determine if spectral properties have changed.</remarks>
  Public Overrides ReadOnly Property SettingsChanged() As Boolean
    Get
      ' The OR combines base and spectral settings, so the sensor counts as changed whenever
      ' either part changed.
      Return MyBase.SettingsChanged OrElse Me.Spectrum.SettingsChanged
    End Get
  End Property

  ''' <summary>Writes the measurand metafile.</summary>
  ''' <param name="iniScriber">Specifies reference to the initialization file Scriber.</param>
  Public Overrides Sub ReadMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

    ' The argument is checked before any reading, so a null scriber leaves base and spectrum state
    ' untouched.
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    ' The base metafile is read first, then the spectrum reads its own entries from the same
    ' scriber.
    MyBase.ReadMetafile(iniScriber)

    Me._spectrum.ReadMetafile(iniScriber)

  End Sub

  ''' <summary>Reads the Transmitter settings.</summary>
  ''' <param name="iniScriber">Specifies reference to the initialization file Scriber.</param>
  Public Overrides Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

    ' The argument is checked before the base, calibration line and spectrum read anything.
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    MyBase.ReadSettings(iniScriber)

    ' The calibration line reads its settings after the base sensor and before the spectrum, using
    ' the same scriber.
    Me.CalibrationLine.ReadSettings(iniScriber)

    _spectrum.ReadSettings(iniScriber)

    ' After the stored settings are loaded, the epoch duration is forced to one second and every
    ' result is reset. Averages, sums and counters take the emptyPositiveValue of -1 to mark them
    ' as not yet computed.
    EpochDuration = 1.0F
    _averagedDP = emptyPositiveValue
    _averageFlow = emptyPositiveValue
    EpochDP = emptyPositiveValue
    _epochRootDP = emptyPositiveValue
    _cumulativeDP = emptyPositiveValue
    _cumulativeRootDP = emptyPositiveValue
    ' Counters also start at -1 here. They become 0 only when PrepareForNewTest or
    ' InitializeForDataProcessing resets them before epochs are processed.
    NegativePressureSampleCount = emptyPositiveValue
    UnderflowCount = emptyPositiveValue
    OverflowCount = emptyPositiveValue
    NegativeMeasurandTimeSpan = TimeSpan.Zero
    _cumulativeSre = emptyPositiveValue
    _averageSre = emptyPositiveValue
    ' Zero is inside the 0 to 50000 range that the EpochCount setter accepts, so this assignment
    ' always takes effect.
    EpochCount = 0
    ' The segment count returns to the default of 10, which the segment arrays and the
    ' interpolation below are sized by.
    SreSegmentCount = defaultSreSegmentCount

    ' The settings are written back at once through the same scriber, passing through the base,
    ' calibration line and spectrum writers.
    Me.WriteSettings(iniScriber)

  End Sub

  ''' <summary>Write the settings metafile.</summary>
  ''' <param name="iniScriber">Specifies reference to the initialization file Scriber.</param>
  Public Overrides Sub WriteMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    MyBase.WriteMetafile(iniScriber)

    Me._spectrum.WriteMetafile(iniScriber)

  End Sub

  ''' <summary>Writes the settings.</summary>
  ''' <param name="iniScriber">Specifies reference to the initialization file Scriber.</param>
  Public Overrides Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

    ' The argument is checked before the base writer runs.
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    MyBase.WriteSettings(iniScriber)

    If MyBase.SettingsChanged Then
      ' write changed properties
    End If

    ' The calibration line and then the spectrum write after the base sensor, the same order in
    ' which ReadSettings reads them.
    Me.CalibrationLine.WriteSettings(iniScriber)

    Me._spectrum.WriteSettings(iniScriber)

  End Sub

  ''' <summary>Reads the measurand values from the binary storage.</summary>
  ''' <param name="reader">Specifies reference to a binary Reader.</param>
  ''' <param name="manager">Specifies reference to the file manager.</param>
  Public Sub ReadVoltages(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager)

    ' Both arguments are required: the reader supplies the samples and the manager's header
    ' decides their precision.
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")

    Dim voltages As Single()
    ' Version 5 files store each sample as a Double. EpochSampleCount doubles are read and
    ' narrowed into a Single array of the same length, so the stream advances 8 bytes per sample
    ' instead of 4.
    If manager.Header.SreFileVersion5 Then
      ' in version 5.0 and higher, measurand values are written in double precision.
      Dim values() As Double = FileManager.ReadDouble(reader, Me.EpochSampleCount)
      ' convert value to single
      voltages = New Single(Me.EpochSampleCount - 1) {}
      Copy(values, voltages)
    ElseIf manager.Header.SreFileVersion6 Then
      ' in version 6.0 and higher, measurand values are written in single precision.
      voltages = FileManager.ReadSingle(reader, Me.EpochSampleCount, True)
    End If

    ' The voltages become this sensor's Outputs, which the default indexer and the conversion to
    ' measurand read from.
    Me.ApplyOutputs(voltages)

    ' _dps is sized to the outputs just applied rather than to EpochSampleCount, so the two arrays
    ' always have the same length.
    Me._dps = New Double(Me.Outputs.GetUpperBound(0)) {}
    ' Each output, taken through the default indexer, is set as CurrentOutput, and the
    ' CurrentMeasurand that results is stored as that sample's DP.
    For chamberIndex As Integer = 0 To Me.Outputs.GetUpperBound(0)
      Me.CurrentOutput = Me(chamberIndex)
      Me._dps(chamberIndex) = Me.CurrentMeasurand
    Next chamberIndex

  End Sub

  ''' <summary>Writes the measurand values to the binary storage.</summary>
  ''' <param name="writer">Specifies reference to a binary Writer.</param>
  Public Sub WriteVoltages(ByVal writer As System.IO.BinaryWriter)

    ' Both the writer and the current outputs must exist. Outputs is written as the block that
    ' ReadVoltages reads back.
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    If Me.Outputs Is Nothing Then Throw New ArgumentNullException("_outputs")

    FileManager.Write(writer, Me.Outputs)

  End Sub

  ''' <summary>
  ''' Reads the sensor variants. First makes sure that the sensor is in reading mode.
  ''' </summary>
  ''' <remarks>Reads the binary data following <see cref="Kind">transmitter type</see>: 
  ''' <para>Single: <see cref="SamplingRate"/> </para><para>
  ''' Single: <see cref="EpochDuration"/> </para><para>
  ''' Short: <see cref="EpochCount"/> </para><para>
  ''' calibration line: <see cref="CalibrationLine"/> </para><para>
  ''' Single: <see cref="AveragedDP"/> </para><para>
  ''' Single: <see cref="AverageFlow"/> in mmcf/day </para><para>
  ''' Double: <see cref="EpochDP"/> </para><para>
  ''' Double: <see cref="EpochRootDP"/> </para><para>
  ''' Double: <see cref="CumulativeDP"/> </para><para>
  ''' Double: <see cref="CumulativeRootDP"/> </para><para>
  ''' Integer: <see cref="NegativePressureSampleCount"/> </para><para>
  ''' Integer: <see cref="UnderflowCount"/> </para><para>
  ''' Integer: <see cref="OverflowCount"/> </para><para>
  '''  <see cref="Spectrum"/> variants. </para><para>
  ''' 20 Characters. </para></remarks>
  ''' <param name="reader">Specifies reference to a binary Reader.</param>
  ''' <param name="ini">   Specifies reference to an initialization file Scriber.</param>
  ''' <param name="manager">Specifies reference to a file manager.</param>
  ''' <param name="transmitter">Specifies reference to a <see cref="LegacyTransmitter">transmitter type</see></param>
  ''' <returns>True for success, false for error. </returns>
  Public Overrides Function ReadVariants(ByVal reader As System.IO.BinaryReader, _
                                         ByVal ini As mellarex.Configuration.IniSettings.Scriber, _
                                         ByVal manager As FileManager, _
                                         ByVal transmitter As LegacyTransmitter) As Boolean

    ' All three references are needed: the reader supplies the bytes, the scriber the legacy chart
    ' sections, and the manager the header and the test protocol.
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If ini Is Nothing Then Throw New ArgumentNullException("ini")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")

    ' Version 6 files are rejected before any byte is consumed, so the reader's position is
    ' unchanged when False is returned.
    If manager.Header.SreFileVersion6 Then
      Me.StatusMessage = "Attemting to read legacy data for non-legacy file"
      Gopher.LogShowWarning(Me.StatusMessage)
      Return False
    End If

    ' The base sensor reads its block first. This class's fields follow in the fixed order listed
    ' in the remarks, so any change to a read width shifts every later field.
    MyBase.ReadVariants(reader, ini, manager, transmitter)

    ' The flag feeds the spectrum read near the end of this method. After the double negation,
    ' False is passed there only when the transmitter is Sre and the protocol measures SRE; a
    ' Direct or Remote transmitter always passes True.
    Dim isDirect As Boolean
    If transmitter = LegacyTransmitter.Sre Then
      ' this is required so that the SRE sensor sensors properly.
      isDirect = Not manager.Test.Protocol.MeasuresSre()
    Else
      isDirect = Not manager.Test.Protocol.MeasuresGle()
    End If

    ' The ini section is selected before the chart reads its legacy values. A chart that already
    ' uses metadata keeps its settings.
    If transmitter = LegacyTransmitter.Sre Then
      ini.SectionName = "SRE"
      ' this line will fail when reading SreData_051_036_43_05Sre.dat
      ' and SRE test with DD readings while the config.h file includes
      ' SRE chart settings.
      If Not Gopher.ScopeChart.UsingMetadata Then
        Gopher.ScopeChart.ReadLegacyVariants(ini)
      End If
    ElseIf Me.Kind = SensorKind.Direct Then
      ini.SectionName = "Direct Mount"
      If Not Gopher.DPChart.UsingMetadata Then
        Gopher.DPChart.ReadLegacyVariants(ini)
        ' The direct mount chart's horizontal axis is pinned to run from zero to the test
        ' duration.
        Gopher.DPChart.AbscissaMin = New mellarex.Drawing.AutoValueR(0, False)
        Gopher.DPChart.AbscissaMax = New mellarex.Drawing.AutoValueR(Gopher.Test.Duration, False)
      End If
    End If

    ' The stored transmitter code must equal the LegacyTransmitter value minus one. Any mismatch
    ' returns False, with the reader already four bytes past the base block.
    Dim dpTransmitterType As Integer = reader.ReadInt32
    Dim transmitterKind As Integer = transmitter - 1
    If dpTransmitterType <> transmitterKind Then
      ' A warning is logged only when the stored code is 0, 1 or 2 and names a different
      ' transmitter. Other codes return False without a message.
      If dpTransmitterType = 0 AndAlso transmitter <> LegacyTransmitter.Direct Then
        Me.StatusMessage = "Failed reading. Attempted reading direct mount transmitter data for a {0} transmitter."
        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, transmitter)
        Gopher.LogShowWarning(Me.StatusMessage)
      ElseIf dpTransmitterType = 1 AndAlso transmitter <> LegacyTransmitter.Remote Then
        Me.StatusMessage = "Failed reading. Attempted reading remote mount transmitter data for a {0} transmitter."
        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, transmitter)
        Gopher.LogShowWarning(Me.StatusMessage)
      ElseIf dpTransmitterType = 2 AndAlso transmitter <> LegacyTransmitter.Sre Then
        Me.StatusMessage = "Failed reading. Attempted reading Validyne transmitter data for a {0} transmitter."
        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, transmitter)
        Gopher.LogShowWarning(Me.StatusMessage)
      End If
      Return False
    End If

    ' The rate goes straight to the base property and skips the 999 to 50000 range check in this
    ' class's override.
    MyBase.SamplingRate = reader.ReadSingle
    ' The epoch count passes through its own setter. A value outside 0 to 50000 is logged and the
    ' previous count is kept.
    EpochDuration = reader.ReadSingle
    EpochCount = reader.ReadInt16
    ' On playback the current epoch number starts at the full count, so ComputeFinalAverages
    ' divides the read sums by the total number of epochs.
    _currentEpochNumber = EpochCount
    ' set the sample count.
    EpochSampleCount = Convert.ToInt32(EpochDuration * SamplingRate)
    ' The rate and sample count are kept only for Direct and Remote transmitters, never for the
    ' Sre transmitter.
    If transmitter <> LegacyTransmitter.Sre Then
      ' save Rosemount sampling rate for SRE
      rosemountSamplingRate = MyBase.SamplingRate
      ' save Rosemount sample count
      rosemountEpochSampleCount = EpochSampleCount
    End If

    ' Version 6 files already returned above, so this branch runs for version 5 files. Passing
    ' True to the calibration line reader creates placeholder values instead of measured ones.
    If manager.Header.SreFileVersion6 OrElse manager.Header.SreFileVersion5 Then
      If transmitter = LegacyTransmitter.Remote AndAlso Me.Kind = SensorKind.Remote Then
        ' add remote calibration line if this is a remote mount transmitter
        Me.CalibrationLine.ReadVariants(reader, ini, False)
      ElseIf transmitter = LegacyTransmitter.Direct AndAlso Not manager.Test.Protocol.MeasuresSre Then
        ' add direct mount calibration line if direct mount GLE only
        Me.CalibrationLine.ReadVariants(reader, ini, False)
      ElseIf transmitter = LegacyTransmitter.Sre AndAlso manager.Test.Protocol.MeasuresSre Then
        ' add SRE calibration line if SRE test.
        Me.CalibrationLine.ReadVariants(reader, ini, False)
      Else
        ' otherwise, we really have not measured data in this sensor
        Me.CalibrationLine.ReadVariants(reader, ini, True)
      End If
    Else
      ' create dummy values if file version not current
      Me.CalibrationLine.ReadVariants(reader, ini, True)
    End If

    ' The averaged DP and flow are stored as Singles, and the epoch and cumulative values that
    ' follow as Doubles. These widths must match the file layout exactly.
    Me.AveragedDP = reader.ReadSingle
    Me.AverageFlow = reader.ReadSingle
    ' convert mmcf/day to user flow units
    Me.AverageFlow = Me.AverageFlow * UnitsManager.ToProgram(VolumeUnit.MMCF, TimeUnit.Day)
    ' The EpochDP property writes through to the base MeasurandMean, so the value read here
    ' becomes the base sensor's mean as well.
    Me.EpochDP = reader.ReadDouble
    Me.EpochRootDP = reader.ReadDouble
    Me.CumulativeDP = reader.ReadDouble
    Me.CumulativeRootDP = reader.ReadDouble
    ' The three counters are Int32 values and are the last sensor fields before the spectrum
    ' block.
    Me.NegativePressureSampleCount = reader.ReadInt32
    Me.UnderflowCount = reader.ReadInt32
    Me.OverflowCount = reader.ReadInt32

    ' read spectrum variants
    Me.Spectrum.ReadSensorVariants(reader, ini, manager, Not (Not isDirect AndAlso transmitter = LegacyTransmitter.Sre))

    ' The 20-character trailer is consumed and discarded, leaving the reader at the start of the
    ' next block.
    reader.ReadChars(20)

    ' True is returned only after every field, the calibration line and the spectrum have been
    ' read.
    Return True
  End Function

  ''' <summary>Reads the single precision measurand values (DPs) from the binary file.
  ''' The file format changed with version 6.0 to single precision dPs.  Before this change the dPs
  ''' were saved in double precision.</summary>
  ''' <remarks>Converts the values to single precision is required.  We cannot just read the data
  ''' and cast it fom double to single, because the position in the binary file were not moved 
  ''' for scalar values as required.</remarks>
  ''' <param name="reader">Specifies reference to a binary reader.</param>
  ''' <param name="manager">Specifies reference to the file manager.</param>
  ''' <param name="epochSampleCount">Specifies the number of epoch samples.</param>
  ''' <param name="transmitter">Specifies reference to a <see cref="LegacyTransmitter">transmitter type</see></param>
  ''' <returns>True if success or false if failed reading epoch DPs.</returns>
  Public Function ReadDps(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager, ByVal epochSampleCount As Integer, ByVal transmitter As LegacyTransmitter) As Boolean

    ' Both arguments are required before the stream is touched.
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")

    ' Read the DPs as singles. In older 32 bit versions the DPs where saved as double.
    Dim values(epochSampleCount - 1) As Single
    ' EpochSampleCount Singles are always consumed, even when they are not kept, so the reader
    ' stays aligned for the next block.
    values = FileManager.ReadSingle(reader, epochSampleCount)

    ' _dps is reallocated to zeros and keeps the read values only for the listed transmitter and
    ' protocol pairs; otherwise it stays all zero.
    Me._dps = New Double(epochSampleCount - 1) {}
    ' Only the current measurand values are saved.  
    If (transmitter = LegacyTransmitter.Sre AndAlso manager.Test.Protocol.MeasuresSre) OrElse _
       (transmitter = LegacyTransmitter.Direct AndAlso Not manager.Test.Protocol.MeasuresSre) OrElse _
       (transmitter = LegacyTransmitter.Remote AndAlso manager.Test.Protocol.MeasuresGle()) Then
      ' copy current (last) measurand values.  Previous measurand values not saved. 
      Copy(values, Me._dps)
    End If
    ' Always returns True. A short stream surfaces as an exception from the reader, not as False.
    Return True

  End Function

  ''' <summary>Reads the epoch averaged DP values.</summary>
  ''' <param name="reader">Specifies reference to a binary reader.</param>
  ''' <param name="manager">Specifies reference to the file manager.</param>
  ''' <returns>True if success or false if failed reading epoch DPs.</returns>
  Public Function ReadEpochDps(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Boolean

    ' Both arguments are required before reading.
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")

    Dim values(EpochCount - 1) As Single
    ' The number of Singles read is the EpochCount taken from the variants block, so ReadVariants
    ' must run first.
    values = FileManager.ReadSingle(reader, EpochCount)
    Me._epochDPAverages = New Double(EpochCount - 1) {}
    ' The Singles are widened into a fresh Double array of epoch averages.
    Copy(values, Me._epochDPAverages)
    ' End times are rebuilt from the epoch duration; with 1 s epochs, index 0 ends at 1 s and
    ' index 9 at 10 s. Real times add each end time to the test start and are stored as OLE
    ' Automation dates.
    Me._epochEndTimes = New Double(EpochCount - 1) {}
    Me._epochRealTimes = New Double(EpochCount - 1) {}
    ' With an EpochCount of 0 the bound is -1, the loop does not run and the time arrays have zero
    ' length.
    For epochIndex As Short = 0 To System.Convert.ToInt16(EpochCount - 1)
      _epochEndTime = ((epochIndex + 1) * EpochDuration)
      _epochEndTimes(epochIndex) = _epochEndTime
      _epochRealTimes(epochIndex) = manager.Test.StartTime.Add(TimeSpan.FromSeconds(_epochEndTime)).ToOADate()
    Next epochIndex

    Return True

  End Function

  ''' <summary>Reads the epoch averaged DP values.</summary>
  ''' <param name="reader">Specifies reference to a binary reader.</param>
  ''' <param name="manager">Specifies reference to the file manager.</param>
  ''' <returns>The epoch DP values read from the file.</returns>
  Public Function ReadEpochDpsFromGle(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Single()

    ' Both arguments are required before reading.
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")

    Dim values(EpochCount - 1) As Single
    ' EpochCount Singles are read; they are offsets to add to another sensor's epoch averages.
    values = FileManager.ReadSingle(reader, EpochCount)
    Me._epochDPAverages = New Double(EpochCount - 1) {}
    For epochIndex As Integer = 0 To EpochCount - 1
      ' Each epoch average is the direct mount sensor's average for the same epoch plus the value
      ' read, for example 40.0 + 2.5 = 42.5. The direct mount sensor's averages must already be
      ' filled and hold at least EpochCount entries.
      Me._epochDPAverages(epochIndex) = manager.Test.DirectMountSensor.EpochDPAverages()(epochIndex) + values(epochIndex)
    Next epochIndex

    ' do not set end times and real time values
    Return values

  End Function

  ''' <summary>Reads the epoch averaged SRE values.</summary>
  ''' <param name="reader">Specifies reference to a binary reader.</param>
  ''' <returns>True if success or false if failed reading epoch SREs.</returns>
  Public Function ReadEpochSres(ByVal reader As System.IO.BinaryReader) As Boolean

    ' The reader is required; the segment count comes from SreSegmentCount.
    If reader Is Nothing Then Throw New ArgumentNullException("reader")

    ' SreSegmentCount segment SREs are read and then spread across the epochs by linear
    ' interpolation.
    Me._sreSegmentAverages = FileManager.ReadSingle(reader, SreSegmentCount)
    Me.PopulateEpochSre()

    Return True

  End Function

#End Region

#Region " PROPERTIES AND FIELDS "

  ''' <summary>Returns the DP values.</summary>
  Public Function DPs() As Double()
    ' The arrays returned here and below are the sensor's own arrays, so any change a caller makes
    ' alters the sensor's state.
    Return Me._dps
  End Function

  ''' <summary>Returns the epoch averaged DP measurand values.</summary>
  Public Function EpochDPAverages() As Double()
    Return Me._epochDPAverages
  End Function

  ''' <summary>Returns the epoch averaged SRE values.</summary>
  Public Function EpochSreAverages() As Single()
    Return Me._epochSreAverages
  End Function

  ''' <summary>Returns the array of time values elapsed at each epoch.
  ''' </summary>
  Public Function EpochEndTimes() As Double()
    Return Me._epochEndTimes
  End Function

  ''' <summary>Gets (virtual) real time.</summary>
  Public Function EpochRealTimes() As Double()
    Return Me._epochRealTimes
  End Function

  ''' <summary>Returns the SRE averaged for each segment.
  ''' </summary>
  Public Function SreSegmentAverages() As Single()
    Return Me._sreSegmentAverages
  End Function

  ''' <summary>Computes the final average values.</summary>
  Public Sub ComputeFinalAverages()
    ' Limen averaged DP and SRE
    _averagedDP = _cumulativeDP / _currentEpochNumber
    ' Flow is the orifice coefficient times the square root of meter pressure times the mean epoch
    ' root DP. For example, a root sum of 100 over 10 epochs with a coefficient of 2 and a
    ' pressure of 400 gives 2 × 20 × 10 = 400. With zero epochs, Double division yields Infinity
    ' or NaN rather than an exception.
    _averageFlow = Gopher.Meter.OrificeCoefficient * Math.Sqrt(Gopher.Meter.Pressure) * _cumulativeRootDP / _currentEpochNumber

    ' The final SRE and spectral results are computed only for a direct mount sensor whose
    ' protocol measures SRE.
    If Me.Kind = SensorKind.Direct And Gopher.Test.Protocol.MeasuresSre() Then
      ' The average SRE is the sum of the epoch SREs divided by the last processed epoch number.
      _averageSre = _cumulativeSre / _currentEpochNumber
      ' the sum of all epochs is now included in each segment.
      ' the previously assumed epoch weights were incorrect.
      ' this was changed to reflect the fact that we did not derive equal
      ' density estimates for each epoch but instead for the entire test with
      ' number of averages equal the total number of measurand values processed.
      Me._spectrum.ScaleDensities()
      ' we need to compute the pulsation peak after all data is read.
      Me._spectrum.ComputePulsationPeak()
    End If

  End Sub

  ''' <summary>Gets the clipping warning message.  The clipping warning is displayed if 
  ''' clipping exceeded x clipping limen time.  The clipping limens should be set 0.05% and 0.1%</summary>
  Public ReadOnly Property ClippingWarning() As String
    Get
      ' The warning appears only when the out-of-range time strictly exceeds its limen; equal
      ' durations give an empty string.
      If Me.OutOfRangeDuration > Me.OutOfRangeDurationLimen Then
        ' The format gives one or two decimals, for example 1.5 becomes "1.5" and 2 becomes "2.0".
        Return String.Format(Gopher.CultureInfo, "Warning!  Pressures beyond the pressure span range were measured for {0:0.0#} seconds.  " & _
                             "High pulsations that are likely to cause these large pressures swings " & _
                             "might be underestimated by the measured SRE.", Me.OutOfRangeDuration)
      Else
        Return String.Empty
      End If
    End Get
  End Property

  ''' <summary>Gets the Negative DP warning message.  The negative DP warning is displayed if 
  ''' clipping exceeded x clipping limen time.  The clipping limens should be set 0.05% and 0.1%</summary>
  Public ReadOnly Property NegativeDPWarning() As String
    Get
      ' The negative-pressure time comes from ProcessEpoch (count divided by sampling rate) and
      ' must strictly exceed the limen.
      If Me.NegativeMeasurandTimeSpan.TotalSeconds > Me.NegativeMeasurandDurationLimen Then
        Return String.Format(Gopher.CultureInfo, "Warning!  Negative pressures were detected for {0:0.0#} seconds.  " & _
                             "High pulsation levels that are likely to cause these negative pressures " & _
                             "might be underestimated by the measured SRE.", _
                             Me.NegativeMeasurandTimeSpan.TotalSeconds)
      Else
        Return String.Empty
      End If
    End Get
  End Property

  ''' <summary>Gets the high SRE warning message.  High SREs (above 100%) are possible if sensor is
  ''' mounted with excessive acoustical or elastic coupling.</summary>
  Public ReadOnly Property HighSreWarning() As String
    Get
      ' The "0%" format multiplies by 100, so an average SRE of 0.3 against the default limen of
      ' 0.25 reports "30%".
      If Gopher.Test.Protocol.MeasuresSre AndAlso Me._averageSre > Me._highSreLimen Then
        Return String.Format(Gopher.CultureInfo, "Warning! A high SRE of {0:0%} was measured on this line.  " & _
                             "While such a high error may be caused by pulsations other causes, such as " & _
                             "gauge line resonance, might be contributing to this high level of error.", Me._averageSre)
      Else
        Return String.Empty
      End If
    End Get
  End Property

  ''' <summary>Specify if the sensor is ready to be read from the file stream.</summary>
  Public Sub PrepareForNewTestOld(ByVal protocol As Protocol)

    ' A protocol is required to size the epoch arrays.
    If protocol Is Nothing Then Throw New ArgumentNullException("protocol")

    ' do not clear the test history here -- this must be cleared only when 
    ' setting a new protocol.

    Me._currentEpochNumber = 0
    ' Running sums, averages and counters return to zero so a new test starts from a clean state;
    ' -1 is not used here.
    Me._currentSreSegmentIndex = 0
    Me.sreSegmentSum = 0
    _epochEndTime = 0
    _cumulativeSre = 0
    _averagedDP = 0
    _averageFlow = 0
    _cumulativeDP = 0
    _cumulativeRootDP = 0
    NegativePressureSampleCount = 0
    UnderflowCount = 0
    OverflowCount = 0

    If Kind = SensorKind.Direct Then
      ' The epoch count is the test duration over the epoch duration, rounded to nearest even by
      ' Convert.ToInt32: 600 s / 1 s = 600, and 2.5 becomes 2.
      _epochCount = Convert.ToInt32(Gopher.Test.Duration / EpochDuration)
      EpochSampleCount = Convert.ToInt32(EpochDuration * SamplingRate)
      If protocol.MeasuresSre Then
        ' for Direct Mount SRE test, the Sre epoch is the same as the GLE epoch, so they
        ' are computed in one fell swoop
        _sreEpochCount = _epochCount
      Else
        _sreEpochCount = 0
      End If
    ElseIf Me.Kind = SensorKind.Remote Then
      If protocol.MeasuresGle Then
        ' set the sample count for epoch averages
        EpochSampleCount = Convert.ToInt32(EpochDuration * SamplingRate)
        _epochCount = Convert.ToInt32(Gopher.Test.Duration / EpochDuration)
      Else
        EpochSampleCount = 0
        _epochCount = 0
      End If
      _sreEpochCount = 0
    End If

    ' The epoch arrays are created only when there is at least one epoch. With a count of zero the
    ' previous arrays remain.
    If _epochCount > 0 Then
      ' create storage for epoch DP and SRE values
      Me._epochDPAverages = New Double(_epochCount - 1) {}
      Me._epochEndTimes = New Double(_epochCount - 1) {}
      Me._epochRealTimes = New Double(_epochCount - 1) {}
    End If

    ' now read SRE segment averages and compute epoch averages.
    If _sreEpochCount > 0 Then
      ' create storage for epoch SRE averages
      Me._epochSreAverages = New Single(_sreEpochCount - 1) {}
      ' Unlike PrepareForNewTest, this version also zeroes the last-segment counter and clears the
      ' segment averages before the first epoch.
      Me.sreEpochCountLastSegment = 0
      Me._sreSegmentAverages = New Single(_sreSegmentCount - 1) {}
      Array.Clear(Me._sreSegmentAverages, 0, Me._sreSegmentAverages.Length)

      ' marks the end of the first segment
      Me.sreEndSegmentEpochNumber = Convert.ToInt32((Me._currentSreSegmentIndex + 1) * Me._epochCount / defaultSreSegmentCount)
    Else
      ' Without SRE epochs there is no segment boundary; the first segment end stays at 0.
      Me.sreEndSegmentEpochNumber = 0
      Me.sreEpochCountLastSegment = 0
    End If

    ' Per-epoch sample storage and the base outputs are allocated at the current sample count.
    If EpochSampleCount > 0 Then
      ' Allocate memory for data arrays and this transmitters output values
      Me._dps = New Double(EpochSampleCount - 1) {}
      AllocateOutputs(EpochSampleCount)
    End If

    ' The spectrum is prepared for the same kind and protocol after the sensor's own arrays exist.
    Me._spectrum.PrepareForNewTest(Kind, protocol)

  End Sub

  ''' <summary>
  ''' The arrays are sized from the protocol and test duration, then the counters and first-segment
  ''' bookkeeping are reset through InitializeForDataProcessing, which must follow this sizing.
  ''' </summary>
  Public Sub PrepareForNewTest(ByVal protocol As Protocol)

    ' A protocol is required before any sizing.
    If protocol Is Nothing Then Throw New ArgumentNullException("protocol")

    If Me.Kind() = SensorKind.Direct Then
      ' Test duration over epoch duration rounds to nearest even; for example 25 s with 10 s
      ' epochs gives 2.5, which becomes 2.
      _epochCount = Convert.ToInt32(Gopher.Test.Duration() / EpochDuration())
      EpochSampleCount = Convert.ToInt32(EpochDuration * SamplingRate)
      ' For a direct mount SRE test there is one SRE value per epoch, so the SRE epoch array has
      ' the same length as the DP epoch array.
      If protocol.MeasuresSre Then
        ' for Direct Mount SRE test, the Sre epoch is the same as the GLE epoch, so they
        ' are computed in one fell swoop
        _sreEpochCount = _epochCount
      Else
        _sreEpochCount = 0
      End If
    ElseIf Me.Kind = SensorKind.Remote Then
      ' A remote sensor produces epoch DPs only when the protocol measures GLE and never produces
      ' SRE epochs.
      If protocol.MeasuresGle Then
        ' set the sample count for epoch averages
        EpochSampleCount = Convert.ToInt32(EpochDuration * SamplingRate)
        _epochCount = Convert.ToInt32(Gopher.Test.Duration() / EpochDuration)
      Else
        EpochSampleCount = 0
        _epochCount = 0
      End If
      _sreEpochCount = 0
    End If

    ' DP averages, end times and real times share one length, and ProcessEpoch indexes all three
    ' by epochNumber - 1.
    If _epochCount > 0 Then
      ' create storage for epoch DP and SRE values
      Me._epochDPAverages = New Double(_epochCount - 1) {}
      Me._epochEndTimes = New Double(_epochCount - 1) {}
      Me._epochRealTimes = New Double(_epochCount - 1) {}
    End If

    ' The SRE arrays are sized only for SRE tests; the segment array uses the current
    ' SreSegmentCount.
    If _sreEpochCount > 0 Then
      Me._epochSreAverages = New Single(_sreEpochCount - 1) {}
      Me._sreSegmentAverages = New Single(_sreSegmentCount - 1) {}
    End If

    ' This must follow the sizing above because it reads _sreEpochCount, _epochCount and
    ' EpochSampleCount.
    InitializeForDataProcessing(protocol)

  End Sub

  ''' <summary>Specify if the sensor is ready to be read from th etest stream.</summary>
  ''' <param name="protocol">Specifies reference to the test <see cref="Protocol">protocol</see></param>
  ''' <remarks>Use this method to initialize a sensor running a test to ready it for getting and 
  ''' processing the outputs.</remarks>
  Public Sub InitializeForDataProcessing(ByVal protocol As Protocol)
    ' A protocol is required; it is passed on to the spectrum.
    If protocol Is Nothing Then Throw New ArgumentNullException("protocol")

    ' do not clear the test history here -- this must be cleared only when 
    ' setting a new protocol.

    Me._currentEpochNumber = 0
    ' The segment index, running segment sum, end time and all accumulators return to zero before
    ' the first epoch is processed.
    Me._currentSreSegmentIndex = 0
    Me.sreSegmentSum = 0
    _epochEndTime = 0
    _cumulativeSre = 0
    _averagedDP = 0
    _averageFlow = 0
    _cumulativeDP = 0
    _cumulativeRootDP = 0
    NegativePressureSampleCount = 0
    UnderflowCount = 0
    OverflowCount = 0

    ' The first segment ends at epoch ToInt32(1 × epochCount / 10); 600 epochs give 60 and 25
    ' epochs give 2.5, which rounds to 2.
    If _sreEpochCount > 0 Then
      ' mark the end of the first segment
      Me.sreEndSegmentEpochNumber = Convert.ToInt32((Me._currentSreSegmentIndex + 1) * Me._epochCount / defaultSreSegmentCount)
      Me.sreEpochCountLastSegment = 0
    Else
      ' Without SRE epochs the segment boundary and count stay at zero.
      Me.sreEndSegmentEpochNumber = 0
      Me.sreEpochCountLastSegment = 0
    End If

    ' _dps and the base outputs get one slot per sample of an epoch, which processEpochSamples
    ' fills by index.
    If EpochSampleCount > 0 Then
      ' Allocate memory for data arrays and this transmitters output values
      Me._dps = New Double(EpochSampleCount - 1) {}
      AllocateOutputs(EpochSampleCount)
    End If

    ' The spectrum is reset last with the sensor kind and protocol.
    Me._spectrum.PrepareForNewTest(Kind, protocol)

  End Sub

  ''' <summary>Populates the epoch sres from the segment SRE averages by linear interpolation.
  ''' </summary>
  Public Sub PopulateEpochSre()

    ' Segment averages must already be loaded, for example by ReadEpochSres.
    If Me._sreSegmentAverages Is Nothing OrElse Me._sreSegmentAverages.Length = 0 Then
      Throw New BaseException("SRE segment averages are nothing or empty")
    End If

    ' The SRE epoch count is set to the full epoch count, and a new per-epoch array is built.
    Me._sreEpochCount = Me._epochCount
    Me._epochSreAverages = New Single(_sreEpochCount - 1) {}

    ' find the segment nearest time value
    Dim sreSegmentNumber As Integer = -1
    Dim segmentStartEpochIndex As Integer = 0
    ' This is the number of epochs between segment values used to scale the slope; 540 epochs
    ' over 10 segments (9 intervals) gives 60.0.
    Dim epochsPerSegmentInterval As Single = Convert.ToSingle(_sreEpochCount / (_sreSegmentCount - 1))
    Dim sreSegmentAverageSlope As Single
    For epochIndex As Integer = 0 To Me._epochSreAverages.GetUpperBound(0)
      ' start a new segment when we reach the segment end point
      If (epochIndex) * (_sreSegmentCount - 1) \ _sreEpochCount > sreSegmentNumber Then
        segmentStartEpochIndex = epochIndex
        sreSegmentNumber = sreSegmentNumber + 1
        ' The slope is the difference to the next segment's SRE over the per-segment epoch span;
        ' for example (0.05 − 0.02) / 60 = 0.0005.
        sreSegmentAverageSlope = (Me._sreSegmentAverages(sreSegmentNumber + 1) - Me._sreSegmentAverages(sreSegmentNumber)) / epochsPerSegmentInterval
      End If
      ' The epoch SRE is the segment value plus slope times epochs into the interval; continuing
      ' the example, epoch 30 gives 0.02 + 0.015 = 0.035.
      Me._epochSreAverages(epochIndex) = sreSegmentAverageSlope * (epochIndex - segmentStartEpochIndex) + Me._sreSegmentAverages(sreSegmentNumber)
    Next epochIndex

  End Sub

  ''' <summary>Populates the segment sres.  This is required as we no longer save segment averages.
  ''' instead we save the epoch average SREs and recompute the segments SREs when needed using
  ''' the epoch SREs.  This is required so as to handle the possibility of SRE equal to zero.
  ''' </summary>
  Public Sub PopulateSegmentSres()

    ' Segment SREs are rebuilt from the per-epoch values, which must exist and number exactly
    ' EpochCount.
    If Me._epochSreAverages Is Nothing OrElse Me._epochSreAverages.Length = 0 Then
      Throw New BaseException("Segment SRE's must not be empty")
    ElseIf Me._epochSreAverages.Length <> Me._epochCount Then
      Throw New BaseException(String.Format(Gopher.CultureInfo, "The {0} elements allocated for SRE epochs must equal epoch count of {1}", _
                                            Me._epochSreAverages.Length, Me._epochCount))
    End If
    ' A fresh array of SreSegmentCount entries is created, so segments never reached stay at zero.
    Me._sreSegmentAverages = New Single(_sreSegmentCount - 1) {}

    ' resolve the last segment according to the epoch count
    Dim sreSum As Double = 0
    Dim segmentEpochCount As Integer

    Dim epochIndex As Integer = 0
    ' Segment k ends before epoch ToInt32((k+1) × epochs / segments); with 25 epochs and 10
    ' segments the ends are 2, 5, 8, 10 and so on, giving segments of 2, 3, 3, 2 epochs.
    Dim sreSegmentEndEpoch As Integer = Convert.ToInt32((epochIndex + 1) * _epochCount / _sreSegmentCount)
    For index As Integer = 0 To _epochCount - 1
      ' Epochs before the current end are added to the running sum and count.
      If index < sreSegmentEndEpoch Then
        segmentEpochCount = segmentEpochCount + 1
        sreSum += Me._epochSreAverages(index)
      Else
        ' accumulate segment average
        If segmentEpochCount > 0 Then
          ' When an epoch crosses the end, the finished segment's mean is stored and that epoch
          ' starts the next segment.
          Me._sreSegmentAverages(epochIndex) = Convert.ToSingle(sreSum / segmentEpochCount)
        Else
          ' A segment with no epochs is stored as zero; with 4 epochs and 10 segments the first
          ' end rounds to 0, so segment 0 gets 0.
          Me._sreSegmentAverages(epochIndex) = 0
        End If
        ' start next segment
        epochIndex = epochIndex + 1
        sreSegmentEndEpoch = Convert.ToInt32((epochIndex + 1) * _epochCount / _sreSegmentCount)
        ' The crossing epoch is the first member of the new segment, so the count restarts at 1
        ' with its SRE as the sum.
        segmentEpochCount = 1
        sreSum = Me._epochSreAverages(index)
      End If
    Next index

    ' store the average of the last segment
    If segmentEpochCount > 0 Then
      ' The last open segment is stored after the loop, because the loop only stores a segment
      ' when the next one begins.
      Me._sreSegmentAverages(epochIndex) = Convert.ToSingle(sreSum / segmentEpochCount)
    End If

  End Sub

  ''' <summary>
  ''' Process the epoch SRE reading using the exact rather than load averages
  ''' </summary>
  Private Sub processEpochSre()

    ' Recomputes the epoch SRE from the raw outputs without touching _dps or EpochDP, for version
    ' 5 files whose epoch SREs were not stored.
    Dim epochRealLinearDP As Double = 0
    Dim epochRootDP As Double = 0
    Dim sampleCount As Integer = Me.EpochSampleCount
    For index As Integer = 0 To sampleCount - 1
      Me.CurrentOutput = Me(index)
      ' Zero and negative samples are left out of both sums but still count in the divisor, so
      ' they pull both means down.
      If Me.CurrentMeasurand > 0 Then
        epochRealLinearDP += Me.CurrentMeasurand
        epochRootDP += Math.Sqrt(Me.CurrentMeasurand)
      Else
        Me.NegativePressureSampleCount += 1
      End If
      ' this appears to free time for the async call back routines
      If index Mod 100 = 0 Then
        ' Thread.Sleep(0) every 100 samples gives the rest of the time slice to other ready
        ' threads during long epochs.
        System.Threading.Thread.Sleep(0)
      End If
    Next index
    Dim averageEpochRealLinerDP As Double = epochRealLinearDP / sampleCount
    Dim averageEpochRootDP As Double = epochRootDP / sampleCount
    ' With zero samples both means are NaN, the test fails and the SRE becomes 0. The same happens
    ' when no sample is positive.
    If averageEpochRealLinerDP > 0 AndAlso averageEpochRootDP > 0 Then
      ' compute SRE
      Me._epochSre = (Math.Sqrt(averageEpochRealLinerDP) - averageEpochRootDP) / averageEpochRootDP
      ' add to net sum
      Me._cumulativeSre += _epochSre
    Else
      Me._epochSre = 0
    End If

  End Sub

  ''' <summary>
  ''' Process the epoch measurand readings using the exact rather than load averages
  ''' </summary>
  Private Sub processEpochSamples()

    ' Converts each output to DP, keeps it in _dps for the spectrum, and leaves the epoch mean and
    ' mean root in EpochDP and _epochRootDP.
    Dim epochRealLinearDP As Double = 0
    Dim epochRootDP As Double = 0
    Dim sampleCount As Integer = Me.EpochSampleCount
    ' _dps must hold at least EpochSampleCount entries, as allocated in
    ' InitializeForDataProcessing.
    For index As Integer = 0 To sampleCount - 1
      Me.CurrentOutput = Me(index)
      Me._dps(index) = Me.CurrentMeasurand
      If Me.CurrentMeasurand > 0 Then
        epochRealLinearDP += Me.CurrentMeasurand
        epochRootDP += Math.Sqrt(Me.CurrentMeasurand)
      Else
        Me.NegativePressureSampleCount += 1
      End If
      ' this appears to free time for the async call back routines
      If index Mod 100 = 0 Then
        System.Threading.Thread.Sleep(0)
      End If
    Next index
    ' Both means divide by every sample, including non-positive ones; for example samples 4, 16
    ' and −1 give EpochDP 20/3 ≈ 6.67 and root 6/3 = 2.
    Me.EpochDP = epochRealLinearDP / sampleCount
    Me._epochRootDP = epochRootDP / sampleCount

  End Sub

  ''' <summary>
  ''' Called immediately after each epoch has been read.
  ''' </summary>
  ''' <param name="epochNumber"></param>
  ''' <param name="useResonanceFilter"></param>
  Public Overrides Sub ProcessEpoch(ByVal epochNumber As Integer, ByVal useResonanceFilter As Boolean)

    ' The filter replaces the outputs before they are converted, so every later DP and SRE uses
    ' the filtered values.
    If useResonanceFilter Then
      Me.ApplyOutputs(Me._spectrum.ApplyResonanceSreFilter(Me.Outputs))
    End If

    ' in file version 6.0 and higher, epoch SRE averages are saved directly.
    ' in file versions 5, epoch SRE averages needed to be computed.
    If Gopher.Test.InMeasuringState OrElse (Gopher.Header.SreFileVersion6 OrElse _
     (Gopher.Header.SreFileVersion5 AndAlso Me.Kind = SensorKind.Direct) AndAlso Not Gopher.Test.Protocol.MeasuresGle) Then
      processEpochSamples()
    End If

    ' The epoch DP is added to the running sum, and the display average divides by the 1-based
    ' epoch number; for example DPs 10 and 20 give 15 after epoch 2.
    Me._cumulativeDP += EpochDP

    ' compute average DP for display
    Me._averagedDP = Me._cumulativeDP / epochNumber
    ' The root sum feeds the flow in ComputeFinalAverages. Next, the negative-sample count becomes
    ' seconds (500 samples at 2000 Hz give 0.25 s), which NegativeDPWarning compares with its
    ' limen.
    Me._cumulativeRootDP += Me._epochRootDP

    ' get the time span corresponding to negative pressure values
    Me.NegativeMeasurandTimeSpan = TimeSpan.FromSeconds(Me.NegativePressureSampleCount / Me.SamplingRate)

    ' Only a live test fills the epoch arrays here; on playback they were read from storage.
    ' epochNumber must run from 1 to EpochCount.
    If Gopher.Test.InMeasuringState Then
      ' epoch averages already read from the storage file when playing back a previous test.
      ' add to average epoch DPs
      Me._epochDPAverages(epochNumber - 1) = Me.EpochDP
      ' End times advance one epoch duration at a time, matching the (index + 1) × duration values
      ' that ReadEpochDps rebuilds.
      Me._epochEndTime += Me.EpochDuration
      Me._epochEndTimes(epochNumber - 1) = _epochEndTime
      ' add real time values
      Me._epochRealTimes(epochNumber - 1) = Date.Now.ToOADate
    End If

    ' SRE and segment bookkeeping run only for a direct mount sensor measuring SRE. Because the
    ' condition uses And rather than AndAlso, MeasuresSre is evaluated for every kind.
    If Me.Kind = SensorKind.Direct And Gopher.Test.Protocol.MeasuresSre Then

      ' For version 5 files with GLE, the epoch SRE is recomputed from the raw outputs.
      If Gopher.Header.SreFileVersion5 AndAlso Gopher.Test.Protocol.MeasuresGle Then
        ' In version 5, epoch averages were not part of data file.  Hence the average
        ' epoch values must be computed from the data.
        processEpochSre()
      ElseIf Me.EpochDP > 0 AndAlso Me._epochRootDP > 0 Then
        ' compute SRE
        Me._epochSre = (Math.Sqrt(Me.EpochDP) - Me._epochRootDP) / Me._epochRootDP
        ' add to net sum
        Me._cumulativeSre += _epochSre
      Else
        ' Non-positive means give an SRE of zero, which is not added to the cumulative sum.
        Me._epochSre = 0
      End If

      ' epoch SRE averages already read from the storage file when playing back a previous test.
      Me._epochSreAverages(epochNumber - 1) = Convert.ToSingle(Me.EpochSre)

      ' Epochs up to the current segment end join that segment. With 600 epochs and 10 segments,
      ' epoch 61 opens segment 1 ending at 120 with a count of 1; the segment average is rewritten
      ' after every epoch so it is always current.
      If epochNumber <= Me.sreEndSegmentEpochNumber Then
        ' if reading last segment epoch
        Me.sreEpochCountLastSegment = Me.sreEpochCountLastSegment + 1
        Me.sreSegmentSum += Me._epochSre
      Else
        ' start a new segment:
        Me._currentSreSegmentIndex = Me._currentSreSegmentIndex + 1
        Me.sreEndSegmentEpochNumber = Convert.ToInt32((Me._currentSreSegmentIndex + 1) * Me._epochCount / _sreSegmentCount)
        Me.sreEpochCountLastSegment = 1
        Me.sreSegmentSum = Me._epochSre
      End If

      ' sre segment averages already read from the storage file when playing back a previous test.
      ' add next segment values to the average segment sre
      Me._sreSegmentAverages(Me._currentSreSegmentIndex) = Convert.ToSingle(Me.sreSegmentSum / Me.sreEpochCountLastSegment)

      ' read spectral DPs
      Me._spectrum.Accumulate(Me._dps)

    End If

    ' The last processed epoch number is kept, and ComputeFinalAverages divides by it.
    Me._currentEpochNumber = epochNumber

    ' put this here if not then ends up overwriting test completed status
    RaiseEvent DPSensorEpochDone(Me, New System.EventArgs)

    ' Base epoch processing runs last, after this sensor's state and event.
    MyBase.ProcessEpoch(epochNumber, useResonanceFilter)

  End Sub

#End Region

#Region " CALIBRATION LINE "

  ''' <summary>Shadow the calibration line.</summary>
  Public Shadows ReadOnly Property CalibrationLine() As DPCalibrationLine
    Get
      ' The cast relies on the constructor having stored a DPCalibrationLine in the base property.
      Return CType(MyBase.CalibrationLine, DPCalibrationLine)
    End Get
  End Property

#End Region

#Region " EVENT HANDLERS "

#Region " TEST DONE EVENT "

  ''' <summary>Informs other classes that the test has completed an epoch.</summary>
  Public Event DPSensorEpochDone(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#End Region

#Region " MEASUREMENTS PROPERTIES "

  Private _averageFlow As Double
  Public Property AverageFlow() As Double
    Get
      Return Me._averageFlow
    End Get
    Set(ByVal Value As Double)
      Me._averageFlow = Value
    End Set
  End Property

  ''' <summary>Returns the average flow in user flow units a formated string for display.
  ''' </summary>
  Public ReadOnly Property AverageFlowCaption() As String
    Get
      ' The internal flow is converted to user flow units and shown with two decimals, for example
      ' 12.346 becomes "12.35" in the program's culture.
      Return Gopher.Units.ToUserFlow(Me._averageFlow).ToString(userFlowFormat, Gopher.CultureInfo)
    End Get
  End Property

  Private Const userFlowFormat As String = "0.00"

  Private _averagedDP As Double
  Public Property AveragedDP() As Double
    Get
      Return Me._averagedDP
    End Get
    Set(ByVal Value As Double)
      Me._averagedDP = Value
    End Set
  End Property

  ''' <summary>
  ''' One decimal place, shared by the DP captions and by SegmentSreCaption for values from 10 to
  ''' 100.
  ''' </summary>
  Private Const dpFormat As String = "0.0"
  Public ReadOnly Property AveragedDPCaption() As String
    Get
      Return _averagedDP.ToString(dpFormat, Gopher.CultureInfo)
    End Get
  End Property

  ''' <summary>Shadows and extends the measurand mean</summary>
  Public Shadows Property EpochDP() As Double
    Get
      ' EpochDP has no field of its own; it reads and writes the base MeasurandMean, so both
      ' classes see the same value.
      Return MyBase.MeasurandMean
    End Get
    Set(ByVal value As Double)
      MyBase.MeasurandMean = value
    End Set
  End Property

  ''' <summary>Returns the epoch DP formated as a string.</summary>
  Public ReadOnly Property EpochDPCaption() As String
    Get
      Return EpochDP.ToString(dpFormat, Gopher.CultureInfo)
    End Get
  End Property

  ''' <summary>
  ''' Holds the epoch mean of the square roots of the positive samples over all samples, set by
  ''' processEpochSamples or read from legacy files.
  ''' </summary>
  Private _epochRootDP As Double
  ''' <summary>Gets or sets the square root of average epoch DPs</summary>
  Public Property EpochRootDP() As Double
    Get
      Return Me._epochRootDP
    End Get
    Set(ByVal Value As Double)
      Me._epochRootDP = Value
    End Set
  End Property

  ''' <summary>
  ''' Sum of the epoch DPs over the test; ComputeFinalAverages divides it by the last epoch number.
  ''' </summary>
  Private _cumulativeDP As Double
  Public Property CumulativeDP() As Double
    Get
      Return Me._cumulativeDP
    End Get
    Set(ByVal Value As Double)
      Me._cumulativeDP = Value
    End Set
  End Property

  ''' <summary>
  ''' Sum of the epoch root DPs; its mean scales the flow.
  ''' </summary>
  Private _cumulativeRootDP As Double
  Public Property CumulativeRootDP() As Double
    Get
      Return Me._cumulativeRootDP
    End Get
    Set(ByVal Value As Double)
      Me._cumulativeRootDP = Value
    End Set
  End Property

  ''' <summary>
  ''' Set by ProcessEpoch, or to EpochCount on legacy read; it is the divisor for the final
  ''' averages.
  ''' </summary>
  Private _currentEpochNumber As Integer
  Public ReadOnly Property CurrentEpochNumber() As Integer
    Get
      Return Me._currentEpochNumber
    End Get
  End Property

  Private _epochCount As Integer
  ''' <summary>
  ''' Gets or sets the number of log averaged epochs.  
  ''' </summary>
  Public Property EpochCount() As Integer
    Get
      Return Me._epochCount
    End Get
    Set(ByVal value As Integer)
      ' Values outside 0 to 50000 are logged and ignored, keeping the old count; an equal value
      ' changes nothing.
      Const minimum As Integer = 0
      Const maximum As Integer = 50000
      If value < minimum OrElse value > maximum Then
        StatusMessage = "Epoch count of {0} is out of range [{1},{2}]."
        StatusMessage = String.Format(Gopher.CultureInfo, StatusMessage, value, minimum, maximum)
        Gopher.LogShowWarning(StatusMessage)
      ElseIf Me._epochCount <> value Then
        Me._epochCount = value
      End If

    End Set
  End Property

  ''' <summary>Holds the number of SRE epochs.</summary>
  Private _sreEpochCount As Integer

  ''' <summary>Indicates if a measurand value is fond</summary>
  Public ReadOnly Property HasViableEpochData() As Boolean
    Get
      ' True only for a positive average DP; the -1 left by ReadSettings and the 0 set by a reset
      ' both read as no data.
      Return Me._averagedDP > 0
    End Get
  End Property

  ''' <summary>Indicates if a measurand value is fond</summary>
  Public ReadOnly Property HasViableAnnualData() As Boolean
    Get
      ' True only for a positive average flow, so the -1 marker and 0 both mean no annual data.
      Return Me._averageFlow > 0
    End Get
  End Property

  ''' <summary>Gets or sets the number of samples used for the epoch</summary>
  Public Property EpochSampleCount() As Integer
    Get
      ' The epoch sample count is the base SampleCount under another name.
      Return MyBase.SampleCount
    End Get
    Set(ByVal value As Integer)
      ' Counts under 100 or over 50000 are logged and the previous count is kept.
      Const minimum As Integer = 100
      Const maximum As Integer = 50000
      If value < minimum OrElse value > maximum Then
        StatusMessage = "Epoch sample count of {0} is out of range [{1},{2}]."
        StatusMessage = String.Format(Gopher.CultureInfo, StatusMessage, value, minimum, maximum)
        Gopher.LogShowWarning(StatusMessage)
      ElseIf MyBase.SampleCount <> value Then
        MyBase.SampleCount = value
      End If
    End Set
  End Property

  ''' <summary>Gets or sets the sampling rate.</summary>
  Public Overrides Property SamplingRate() As Single
    Get
      Return MyBase.SamplingRate
    End Get
    Set(ByVal value As Single)
      ' Rates outside 999 to 50000 are logged and ignored. Changes of 0.1 or less are ignored too,
      ' so setting 2000.05 keeps 2000.
      Const minimum As Integer = 999
      Const maximum As Integer = 50000
      If value < minimum OrElse value > maximum Then
        StatusMessage = "Sampling rate of {0} is out of range [{1},{2}]."
        StatusMessage = String.Format(Gopher.CultureInfo, StatusMessage, value, minimum, maximum)
        Gopher.LogShowWarning(StatusMessage)
      ElseIf Math.Abs(MyBase.SamplingRate - value) > 0.1 Then
        MyBase.SamplingRate = value
      End If
    End Set
  End Property

  ''' <summary>Holds the frequency spectrum.</summary>
  Private _spectrum As Spectrum
  ''' <summary>Returns reference to the frequency spectrum.</summary>
  Public ReadOnly Property Spectrum() As Spectrum
    Get
      Return Me._spectrum
    End Get
  End Property

#Region " CALIBRATION LINE PRESSURES "

  ''' <summary>Gets or sets the full scale (high) pressure.  
  ''' This value can be entered by the user.</summary>
  Public Property UserHighPressure() As Single
    Get
      ' The full scale pressure is the Y of the calibration conversion line's insertion point.
      Return Me.CalibrationLine.ConversionLine.Insertion.Y
    End Get
    Set(ByVal value As Single)
      ' Values outside 50 to 1000 are logged and ignored, and changes within 0.001 leave the line
      ' unchanged.
      Const maximum As Single = 1000
      Const minimum As Single = 50
      Const tolerance As Single = 0.001
      If value < minimum OrElse value > maximum Then
        StatusMessage = "Full span pressure of {0} is out of range [{1},{2}]."
        StatusMessage = String.Format(Gopher.CultureInfo, StatusMessage, value, minimum, maximum)
        Gopher.LogShowWarning(StatusMessage)
      ElseIf Math.Abs(Me.CalibrationLine.ConversionLine.Insertion.Y - value) > tolerance Then
        Me.CalibrationLine.ConversionLine.Insertion.Y = value
        ' the user line holds the span the measured points take, the accept compares and is saved
        Me.CalibrationLine.UserCalibrationLine.Insertion.Y = value
      End If
    End Set
  End Property

  ''' <summary>Gets the (user) <see cref="UserHighPressure">high pressure</see> 
  ''' formatted as a string.</summary>
  Public ReadOnly Property UserHighPressureCaption() As String
    Get
      ' The high pressure caption is the insertion measurand shown with the "##0.0" format.
      Return ConversionLineMeasurandInsertion
    End Get
  End Property

  ''' <summary>Gets the (user) low pressure
  ''' formatted as a string.</summary>
  Public ReadOnly Property UserLowPressureCaption() As String
    Get
      Return ConversionLineMeasurandOrigin()
    End Get
  End Property

#End Region

  ''' <summary>Checks if transmitter variants changed.</summary>
  Public Overrides ReadOnly Property VariantsChanged() As Boolean
    Get
      ' Either the base sensor or the spectrum having changed variants marks the sensor as
      ' changed.
      Return MyBase.VariantsChanged OrElse Me._spectrum.VariantsChanged
    End Get
  End Property

  Private Const outputCaptionFormat As String = "0.000"
  Private Const measurandCaptionFormat As String = "##0.0"
  ''' <summary>
  ''' Whole dollars with thousands separators; negatives appear in angle brackets, so −1234 becomes
  ''' "&lt;$1,234&gt;".
  ''' </summary>
  Private Const annualCostFormat As String = "$#,##0;<$#,##0>"
  ''' <summary>Format for the annualized flow</summary>
  Private Const annualFlowFormat As String = "0.000;<0.000>"
  ''' <summary>Format for the percent SRE</summary>
  Private Const percentSreCaptionFormat As String = "0.000%"

#Region " CAPTIONS "

  ''' <summary>Gets the conversion line measurand insertion formatted as a string.</summary>
  Public Overloads ReadOnly Property ConversionLineMeasurandInsertion() As String
    Get
      ' Each caption below passes this class's fixed format to the base overload.
      Return MyBase.ConversionLineMeasurandInsertion(measurandCaptionFormat)
    End Get
  End Property

  ''' <summary>Gets the conversion line measurand origin formatted as a string.</summary>
  Public Overloads ReadOnly Property ConversionLineMeasurandOrigin() As String
    Get
      Return MyBase.ConversionLineMeasurandOrigin(measurandCaptionFormat)
    End Get
  End Property

  ''' <summary>Gets the conversion line output insertion formatted as a string.</summary>
  Public Overloads ReadOnly Property ConversionLineOutputInsertion() As String
    Get
      Return MyBase.ConversionLineOutputInsertion(outputCaptionFormat)
    End Get
  End Property

  ''' <summary>Gets the conversion line output origin formatted as a string.</summary>
  Public Overloads ReadOnly Property ConversionLineOutputOrigin() As String
    Get
      Return MyBase.ConversionLineOutputOrigin(outputCaptionFormat)
    End Get
  End Property

  ''' <summary>Gets the current measurand formatted as a string.</summary>
  Public Overloads ReadOnly Property CurrentMeasurandCaption() As String
    Get
      Return MyBase.CurrentMeasurandCaption(measurandCaptionFormat)
    End Get
  End Property

  ''' <summary>Gets the current output formatted as a string.</summary>
  Public Overloads ReadOnly Property CurrentOutputCaption() As String
    Get
      Return MyBase.CurrentOutputCaption(outputCaptionFormat)
    End Get
  End Property

#End Region

#Region " SRE "

  ''' <summary>Gets the Annual SRE cost caption in dollars.  The Programming unit of gas volume
  ''' is the Mcf (thousand cubic feet) while that of gas proce is $ per MMBtu.
  ''' DIVIDE ERROR.A DIVIDE INSTRUCTION WAS EXECUTED WITH A DIVISOR OF ZERO OR A 
  ''' DIVISOR WHICH CAUSED A QUOTIENT TO EXCEED THE NUMBER OF BITS USED BY THE DESTINATION OPERAND.
  ''' File SreData_002_020_43_05Sre.dat
  ''' </summary>
  Public ReadOnly Property AnnualSreCostCaption() As String
    Get
      ' file SreData_002_020_43_05Sre.dat.
      Return Convert.ToDecimal(Convert.ToDouble(UnitsManager.GasPriceInProgramUnits) * UnitsManager.ToAnnualFlow(Me.AverageSreFlow)).ToString(annualCostFormat, Gopher.CultureInfo)
    End Get
  End Property


  ''' <summary>Gets the annualized SRE Volume in local units (e.g., MCF/day).
  ''' </summary>
  Public ReadOnly Property AnnualSreFlowCaption() As String
    Get
      ' Annual volume is 365 times the daily SRE flow in user units; 0.01 per day shows as
      ' "3.650".
      Return (365 * Gopher.Units.ToUserFlow(Me.AverageSreFlow)).ToString(annualFlowFormat, Gopher.CultureInfo)
    End Get
  End Property

  ''' <summary>Gets the Average SRE Volume  </summary>
  Public ReadOnly Property AverageSreFlow() As Double
    Get
      ' SRE flow is the average flow times the average SRE; 1000 × 0.02 gives 20 in program flow
      ' units.
      Return Me._averageFlow * Me._averageSre
    End Get
  End Property

  ''' <summary>
  ''' Formats the percent SRE according to the Gopher culture info.
  ''' </summary>
  Public ReadOnly Property PercentSreCaption() As String
    Get
      ' The percent format multiplies by 100 and keeps three decimals: 0.0123 becomes "1.230%".
      Return Me._averageSre.ToString(percentSreCaptionFormat, Gopher.CultureInfo)
    End Get
  End Property

  Private _averageSre As Double
  Public Property AverageSre() As Double
    Get
      Return Me._averageSre
    End Get
    Set(ByVal Value As Double)
      Me._averageSre = Value
    End Set
  End Property

  ''' <summary>
  ''' Sum of the epoch SREs that ProcessEpoch adds; ComputeFinalAverages divides it by the last
  ''' epoch number.
  ''' </summary>
  Private _cumulativeSre As Double
  Public Property CumulativeSre() As Double
    Get
      Return Me._cumulativeSre
    End Get
    Set(ByVal Value As Double)
      Me._cumulativeSre = Value
    End Set
  End Property

  ''' <summary>
  ''' Index of the segment that ProcessEpoch is filling, starting at 0 for each test.
  ''' </summary>
  Private _currentSreSegmentIndex As Integer
  ''' <summary>Returns the segment index for the current segment.</summary>
  Public ReadOnly Property CurrentSreSegmentIndex() As Integer
    Get
      Return Me._currentSreSegmentIndex
    End Get
  End Property

  ''' <summary>Holds the number of SRE segments.</summary>
  Private _sreSegmentCount As Integer
  ''' <summary>Returns the expected number of segments in the Test.</summary>
  Public Property SreSegmentCount() As Integer
    Get
      ' Sets the segment array length used by ReadEpochSres, both Populate methods and
      ' ProcessEpoch's segment ends.
      Return Me._sreSegmentCount
    End Get
    Set(ByVal Value As Integer)
      Me._sreSegmentCount = Value
    End Set
  End Property

#End Region

#End Region

#Region " MEMBER VARIABLES "

  Public Shared Function SegmentSreCaption(ByVal sreValue As Double) As String
    ' The SRE fraction is scaled to percent before the format is chosen.
    Dim srePercent As Double = 100 * sreValue
    ' Precision falls as the magnitude grows: 1.234 gives "123", 0.156 gives "15.6", and 0.0234
    ' gives "2.34". NaN and negative infinity fail every case and return an empty string.
    Select Case srePercent
      Case Is >= 100.0#
        Return srePercent.ToString("0", Gopher.CultureInfo)
      Case Is >= 10.0#
        Return srePercent.ToString(dpFormat, Gopher.CultureInfo)
      Case Is > Double.NegativeInfinity
        Return srePercent.ToString(userFlowFormat, Gopher.CultureInfo)
      Case Else
        Return String.Empty
    End Select
  End Function

  ''' <summary>Returns the caption of the SRE average of the specified segment.</summary>
  Public Function SegmentSreCaption(ByVal index As Integer) As String
    ' The index must lie within the segment averages array.
    Return SegmentSreCaption(CDbl(Me._sreSegmentAverages(index)))
  End Function

  ''' <summary>
  ''' The default number of SRE segments, also used to place the first segment end in
  ''' InitializeForDataProcessing.
  ''' </summary>
  Private Const defaultSreSegmentCount As Integer = 10
  Private Const defaultEpochDuration As Single = 1
  ''' <summary>
  ''' −1 marks a value that has not been computed, which HasViableEpochData and HasViableAnnualData
  ''' treat as no data.
  ''' </summary>
  Private Const emptyPositiveValue As Integer = -1

  Private rosemountSamplingRate As Double
  Private rosemountEpochSampleCount As Double

  ''' <summary>Holds the spectral DPs.</summary>
  Private _dps() As Double = {}

  ''' <summary>Holds the averages for all DP epochs.</summary>
  Private _epochDPAverages() As Double = {}
  ''' <summary>Holds the averages for all SRE epochs.</summary>
  Private _epochSreAverages() As Single = {}
  ''' <summary>Holds the elapsed time.</summary>
  Private _epochEndTime As Double
  ''' <summary>Holds the epoch end time.</summary>
  Private _epochEndTimes() As Double = {}
  ''' <summary>Holds the real time</summary>
  Private _epochRealTimes() As Double = {}
  ''' <summary>Holds the averages for each DP segment.</summary>
  Private _sreSegmentAverages() As Single = {}

#Region " SRE SEGMENTS "

  ''' <summary>Holds the number of epochs in the last SRE segment.</summary>
  Private sreEpochCountLastSegment As Integer

#End Region

#End Region

#Region " MIXED VARIANTS AND SETTINGS "

  ''' <summary>
  ''' The default limen is an SRE of 0.25; HighSreWarning fires when the average SRE exceeds it.
  ''' </summary>
  Private _highSreLimen As Single = 0.25
  ''' <summary>Holds a large SRE limen value.  High SREs (above 100%) are possible
  ''' if sensor is mounted with excessive acoustical or elastic coupling.</summary>
  Public Property HighSreLimen() As Single
    Get
      Return Me._highSreLimen
    End Get
    Set(ByVal Value As Single)
      Me._highSreLimen = Value
    End Set
  End Property

#End Region

#Region " SRE CAPTIONS "

  ''' <summary>Gets registered SRE as a percent</summary>
  Public ReadOnly Property PercentEpochSreCaption() As String
    Get
      ' The current epoch's SRE shown as a percent with three decimals.
      Return Me._epochSre.ToString(percentSreCaptionFormat, Gopher.CultureInfo)
    End Get
  End Property

#Region " SRE "

  ''' <summary>Holds the epoch number at the end of the current SRE segment.</summary>
  Private sreEndSegmentEpochNumber As Integer

    ''' <summary>
    ''' Running SRE sum of the current segment; divided by its epoch count, it gives the segment
    ''' average that ProcessEpoch stores.
    ''' </summary>
    Private sreSegmentSum As Double
    ''' <summary>
    ''' SRE of the most recent epoch, or zero when its means were not positive.
    ''' </summary>
    Private _epochSre As Double
    Public ReadOnly Property EpochSre() As Double
        Get
            Return Me._epochSre
        End Get
    End Property


#End Region

#End Region

End Class

#End Region
