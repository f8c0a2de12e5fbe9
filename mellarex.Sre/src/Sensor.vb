''' <summary>
''' Implements a Sensor class.
''' </summary>
Partial Public MustInherit Class Sensor
  Inherits BaseClass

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
  Private Shared Sub LogShowWarning(ByVal message As String)
    Gopher.LogShowWarning(message)
  End Sub

#Region " CONSTRUCTORS "

  ''' <summary>
  ''' Generates a new object.
  ''' </summary>
  Protected Sub New()
    ' MyClass.New calls this class's own overload with a default instance name, even when a
    ' derived class defines its own.
    MyClass.New("Generic Sensor")
  End Sub

  ''' <summary>
  ''' Generates a new object.
  ''' </summary>
  Protected Sub New(ByVal instanceName As String)
    MyBase.New(instanceName)
  End Sub

#Region " IDisposable Support "

  ' To detect redundant calls
  Private disposed As Boolean

  ''' <summary>
  ''' Because of the Try/Finally, the base class Dispose always runs, even if disposing the
  ''' calibration line throws.
  ''' </summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      ' Check that Dispose has not been called previously
      If Not Me.disposed Then

        If disposing Then

          ' The calibration line is disposed only on an explicit Dispose, not from a finalizer,
          ' and the field is then cleared so a second call skips it.
          If _calibrationLine IsNot Nothing Then
            _calibrationLine.Dispose()
            _calibrationLine = Nothing
          End If

          System.GC.SuppressFinalize(Me)

        End If

        ' The flag is set even when disposing is False, so a later explicit Dispose will not touch
        ' the calibration line.
        Me.disposed = True
      End If
    Finally

      ' Call the base class dispose
      MyBase.Dispose(disposing)

    End Try
  End Sub

#End Region

#End Region

#Region " CONFIGURATION SCRIBER "

  ''' <summary>
  ''' Applies the sensor section name to the scriber.
  ''' </summary>
  Public Sub ApplySectionName(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
    ' The section name comes from the sensor kind, so each kind reads and writes its own section,
    ' named like "<kind> Sensor".
    iniScriber.SectionName = String.Format(CultureInfo, "{0} Sensor", Me._kind.ToString(CultureInfo))
  End Sub

#End Region

#Region " METAFILES AND INITIALIZATION FILES "

  ''' <summary>
  ''' This flag is cleared by WriteMetafile; nothing in this class sets it.
  ''' </summary>
  Private _metafileSettingsChanged As Boolean
  ''' <summary>
  ''' Gets <c>true</c> if metafile settings changed.
  ''' </summary>
  Public Overridable ReadOnly Property MetafileSettingsChanged() As Boolean
    Get
      Return _metafileSettingsChanged
    End Get
  End Property

  ''' <summary>
  ''' SamplingRate sets this flag, and WriteSettings clears it after writing.
  ''' </summary>
  Private _settingsChanged As Boolean
  ''' <summary>
  ''' Gets <c>true</c> if settings changed.
  ''' </summary>
  Public Overridable ReadOnly Property SettingsChanged() As Boolean
    Get
      Return _settingsChanged
    End Get
  End Property

  ''' <summary>
  ''' Reads fields from metafile.
  ''' </summary>
  Public Overridable Sub ReadMetafile(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
    Me.ApplySectionName(iniScriber)
  End Sub

  ''' <summary>
  ''' Reads fields from registry.
  ''' </summary>
  ''' <remarks>
  ''' Called when reading settings from the registry during
  ''' configurations (profile selection, Load Settings, and So On.
  ''' </remarks>
  ''' <history>
  ''' 07/24/06  View State and other features moved from form to configuration.
  ''' </history>
  Public Overridable Sub ReadSettings(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
    ' ReadMetafile runs first. The section name is then applied again, so the rate is read from
    ' this sensor's section whatever ReadMetafile left on the scriber.
    Me.ReadMetafile(iniScriber)
    Me.ApplySectionName(iniScriber)
    ' The current rate is the default, so a missing setting keeps the rate as it is. Assigning
    ' through SamplingRate marks the settings changed even when the value is unchanged.
    iniScriber.DefaultValue = Me._samplingRate
    iniScriber.SettingName = samplingRateSettingName
    Me.SamplingRate = Convert.ToSingle(iniScriber.SettingValue, CultureInfo)
  End Sub

  ''' <summary>
  ''' Writes metafile.
  ''' </summary>
  ''' <remarks>
  ''' Allows writing settings other than settings affecting the logical format.
  ''' </remarks>
  Public Overridable Sub WriteMetafile(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
    Me.ApplySectionName(iniScriber)
    ' Writing the metafile clears its change flag, whether or not an override wrote anything.
    Me._metafileSettingsChanged = False
  End Sub

  ''' <summary>
  ''' Writes settings.
  ''' </summary>
  ''' <remarks>Called when writing settings during registry commit, profile
  ''' saving or other actions that save the settings. Also called when setting file actions.</remarks>
  ''' <history>
  ''' 07/24/06  View State and other features moved from form to configuration.
  ''' </history>
  Public Overridable Sub WriteSettings(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
    ' The rate is written only when something changed since the last write or read. Either way the
    ' scriber is left pointing at this sensor's section.
    If Me._settingsChanged Then
      Me.WriteMetafile(iniScriber)
      Me.ApplySectionName(iniScriber)
      iniScriber.SettingName = samplingRateSettingName
      iniScriber.SettingValue = Me._samplingRate
      ' The flag is cleared only after the value has been handed to the scriber.
      Me._settingsChanged = False
    Else
      Me.ApplySectionName(iniScriber)
    End If
  End Sub

#End Region

#Region " VARIANTS "

  Private _variantsChanged As Boolean
  ''' <summary>
  ''' Returns <c>True</c> if any variants in the sensor changed.
  ''' </summary>
  Public Overridable ReadOnly Property VariantsChanged() As Boolean
    Get
      Return _variantsChanged
    End Get
  End Property

  Private Const sensorKindLength As Integer = 32

  ''' <summary>
  ''' Sub New Read of variants from the file stream.
  ''' </summary>
  ''' <param name="reader">Holds the file stream</param>
  ''' <remarks></remarks>
  Public Overridable Function ReadVariants(ByVal reader As System.IO.BinaryReader, _
                                           ByVal ini As Configuration.IniSettings.Scriber, _
                                           ByVal manager As Sre.FileManager, _
                                           ByVal transmitter As Sre.LegacyTransmitter) As Boolean

    ' The only effect here is to clear the variants-changed flag.
    Me._variantsChanged = False

  End Function

  ''' <summary>
  ''' Returns the outputs array.
  ''' </summary>
  Public Function Outputs() As Single()
    ' The live array is returned, so writes into it, such as those made by SimulatedInput, change
    ' this sensor's samples directly.
    Return Me._outputs
  End Function

  ''' <summary>
  ''' Allocates the data array.
  ''' </summary>
  ''' <param name="elements">Number of samples in the array.</param>
  Public Sub AllocateOutputs(ByVal elements As Integer)
    ' ReDim without Preserve discards the old samples; an elements value of zero gives an empty
    ' array.
    ReDim Me._outputs(elements - 1)
  End Sub

  ''' <summary>
  ''' Applys values to the raw values.
  ''' </summary>
  ''' <param name="values">Holds the output values.</param>
  Public Sub ApplyOutputs(ByVal values() As Single)
    ' The caller's array reference is stored, so the caller and the sensor share the same samples
    ' afterwards.
    Me._outputs = values
  End Sub

  ''' <summary>
  ''' The array starts empty rather than Nothing, so Outputs and Output work before any allocation;
  ''' indexing then throws IndexOutOfRangeException.
  ''' </summary>
  Private _outputs() As Single = New Single() {}
  ''' <summary>
  ''' Sets or gets the <c>index</c> value.
  ''' </summary>
  Default Public Property Output(ByVal index As Integer) As Single
    Get
      Return Me._outputs(index)
    End Get
    Set(ByVal value As Single)
      Me._outputs(index) = value
    End Set
  End Property

  ''' <summary>
  ''' Use the calibration line to calculate factors.
  ''' </summary>
  Public Function AcceptCalibrationLine() As Boolean
    ' A calibration line must have been assigned before this call, or the call fails with
    ' NullReferenceException.
    Return Me._calibrationLine.AcceptCalibrationLine()
  End Function

  Private _calibrationLine As CalibrationLine
  ''' <summary>
  ''' Gets or sets the <see cref="CalibrationLine">Calibration Line</see>.
  ''' </summary>
  Protected Property CalibrationLine() As CalibrationLine
    Get
      Return Me._calibrationLine
    End Get
    Set(ByVal value As CalibrationLine)
      Me._calibrationLine = value
    End Set
  End Property


#End Region

#Region " CONFIGURATION VARIABLES "

  ''' <summary>
  ''' The socket number to which this sensor is connected as read from the configuration file.
  ''' </summary>
  Private _configurationChannel As Integer = -1

  ''' <summary>
  ''' Returns the socket number as read from the configuration.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  ''' <history></history>
  Public ReadOnly Property ConfigurationAnalogInputChannel() As Integer
    Get
      ' A value of -1 is the not-yet-read sentinel. Because the configuration default is also -1,
      ' a missing key is looked up again on every read.
      If Me._configurationChannel < 0 Then
        Me._configurationChannel = Sensor.ReadConfigChannel(Me._kind)
      End If
      Return Me._configurationChannel
    End Get
  End Property

  ''' <summary>
  ''' The Gain value as read from the configuration file.
  ''' </summary>
  Private Shared _configurationGain As Double

  ''' <summary>
  ''' Returns the gain value as read from the configuration file.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  ''' <history></history>
  Public Shared ReadOnly Property ConfigurationAnalogInputGain() As Double
    Get
      ' The gain is cached once for all sensors; a value of zero or less from the configuration is
      ' re-read on the next access.
      If _configurationGain <= 0 Then
        _configurationGain = Sensor.ConfigGain
      End If
      Return _configurationGain
    End Get
  End Property

#End Region

#Region " OUTPUT AND MEASURAND "

  Private _currentMeasurand As Single
  ''' <summary>
  ''' Gets or sets the current measurand.
  ''' </summary>
  Public ReadOnly Property CurrentMeasurand() As Single
    Get
      Return Me._currentMeasurand
    End Get
  End Property

  Private _currentOutput As Single
  ''' <summary>
  ''' Gets or sets the current output.
  ''' </summary>
  Public Property CurrentOutput() As Single
    Get
      Return Me._currentOutput
    End Get
    Set(ByVal value As Single)
      Me._currentOutput = value
      ' Setting the output recomputes the measurand through the conversion line and counts range
      ' violations, so the calibration line must be set first.
      Me._currentMeasurand = Me._calibrationLine.ConversionLine.Y(Me._currentOutput)
      ' The limits are inclusive. With origin X 0.5 and insertion X 4.5, an output of 0.5 adds an
      ' underflow, 4.6 adds an overflow, and 2.0 adds neither. The counts accumulate until they
      ' are reset through their setters.
      If Me._currentOutput <= Me._calibrationLine.ConversionLine.Origin.X Then
        Me.UnderflowCount += 1
      ElseIf Me._currentOutput >= Me._calibrationLine.ConversionLine.Insertion.X Then
        Me.OverflowCount += 1
      End If

    End Set
  End Property

  Private _epochDuration As Single
  ''' <summary>
  ''' Gets or sets the Epoch duration.
  ''' </summary>
  Public Property EpochDuration() As Single
    Get
      Return Me._epochDuration
    End Get
    Set(ByVal value As Single)
      Dim tolerance As Single = 0.001
      Dim minimum As Single = 1 - tolerance
      Dim maximum As Single = 1 + tolerance
      ' Only values within 0.001 of 1 are accepted; anything else is logged as a warning and the
      ' old value is kept.
      If value < minimum OrElse value > maximum Then
        ' ignore the call.
        Me.StatusMessage = "Epoch duration of {0} is out of range [{1},{2}]."
        Me.StatusMessage = String.Format(CultureInfo, Me.StatusMessage, value, minimum, maximum)
        LogShowWarning(Me.StatusMessage)
      ElseIf Math.Abs(Me._epochDuration - value) > tolerance Then
        Me._epochDuration = value
      End If
    End Set
  End Property

  Private _kind As SensorKind
  ''' <summary>
  ''' Returns the <see cref="SensorKind">sensor kind</see>.
  ''' </summary>
  Public Property Kind() As SensorKind
    Get
      Return Me._kind
    End Get
    Set(ByVal value As SensorKind)
      If Me._kind <> value Then
        Me._kind = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Checks calibration line limits.
  ''' </summary>
  ''' <returns><c>True</c>  if the calibration line is at its top.
  ''' </returns>
  ''' <remarks></remarks>
  Public Function NearInsertion() As Boolean
    ' The test uses the last value set through CurrentOutput, not the Outputs array.
    Return Me.CalibrationLine.NearInsertion(Me._currentOutput, 0.1)
  End Function

  ''' <summary>
  ''' Checks calibration line limits.
  ''' </summary>
  ''' <returns><c>True</c>  if the calibration line is at its origin.
  ''' </returns>
  ''' <remarks></remarks>
  Public Function NearOrigin() As Boolean
    Return Me.CalibrationLine.NearOrigin(Me._currentOutput, 0.1)
  End Function

  Private _measurandMean As Double
  ''' <summary> Gets or Sets the Measurand Mean </summary>
  Public Property MeasurandMean() As Double
    Get
      Return Me._measurandMean
    End Get
    Set(ByVal value As Double)
      Me._measurandMean = value
    End Set
  End Property

  Private _measurandStandardDeviation As Double
  ''' <summary> Gets or Sets the Measurand Standard Deviation </summary>
  Public Property MeasurandStandardDeviation() As Double
    Get
      Return Me._measurandStandardDeviation
    End Get
    Set(ByVal value As Double)
      Me._measurandStandardDeviation = value
    End Set
  End Property

  Private _measurandName As String = String.Empty
  ''' <summary> Gets or Sets the Measurand Name. </summary>
  Public Property MeasurandName() As String
    Get
      Return Me._measurandName
    End Get
    Set(ByVal value As String)
      Me._measurandName = value
    End Set
  End Property

  Private _measurandUnits As String = String.Empty
  ''' <summary> Gets or Sets the Measurand Units </summary>
  Public Property MeasurandUnits() As String
    Get
      Return Me._measurandUnits
    End Get
    Set(ByVal value As String)
      Me._measurandUnits = value
    End Set
  End Property

  Private _negativeMeasurandDurationLimen As Single = 0.1
  ''' <summary> Gets or Sets the Measurand Duration Limen. </summary>
  Public Property NegativeMeasurandDurationLimen() As Single
    Get
      Return Me._negativeMeasurandDurationLimen
    End Get
    Set(ByVal value As Single)
      Me._negativeMeasurandDurationLimen = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the negative measurand duration caption.
  ''' </summary>
  Private Const negativeDurationFormat As String = "0.0"
  Public ReadOnly Property NegativeMeasurandDurationCaption() As String
    Get
      ' For example, 2.46 seconds is shown as "2.5".
      Return Me._negativeMeasurandTimeSpan.TotalSeconds.ToString(negativeDurationFormat, CultureInfo)
    End Get
  End Property

  Private _negativeMeasurandTimeSpan As TimeSpan
  ''' <summary> Gets or Sets the negative measurand time span. </summary>
  Public Property NegativeMeasurandTimeSpan() As TimeSpan
    Get
      Return Me._negativeMeasurandTimeSpan
    End Get
    Set(ByVal value As TimeSpan)
      Me._negativeMeasurandTimeSpan = value
    End Set
  End Property

  Private _negativePressureSampleCount As Integer
  ''' <summary> Gets or Sets the number of overpressure samples </summary>
  Public Property NegativePressureSampleCount() As Integer
    Get
      Return Me._negativePressureSampleCount
    End Get
    Set(ByVal value As Integer)
      Me._negativePressureSampleCount = value
    End Set
  End Property

  Private _outputName As String = String.Empty
  ''' <summary> Gets or Sets the Output Name </summary>
  Public Property OutputName() As String
    Get
      Return Me._outputName
    End Get
    Set(ByVal value As String)
      Me._outputName = value
    End Set
  End Property

  Private _outputUnits As String = String.Empty
  ''' <summary> Gets or Sets the Output Units </summary>
  Public Property OutputUnits() As String
    Get
      Return Me._outputUnits
    End Get
    Set(ByVal value As String)
      Me._outputUnits = value
    End Set
  End Property

  Private _outputMean As Double
  ''' <summary> Gets or Sets the Output Mean </summary>
  Public Property OutputMean() As Double
    Get
      Return Me._outputMean
    End Get
    Set(ByVal value As Double)
      Me._outputMean = value
    End Set
  End Property

  Private _outputStandardDeviation As Double
  ''' <summary> Gets or Sets the Output Standard Deviation </summary>
  Public Property OutputStandardDeviation() As Double
    Get
      Return Me._outputStandardDeviation
    End Get
    Set(ByVal value As Double)
      Me._outputStandardDeviation = value
    End Set
  End Property

  Private _outOfRangeDurationLimen As Single = 0.1
  ''' <summary> Gets or Sets the Measurand Duration Limen. </summary>
  Public Property OutOfRangeDurationLimen() As Single
    Get
      Return Me._outOfRangeDurationLimen
    End Get
    Set(ByVal value As Single)
      Me._outOfRangeDurationLimen = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the count of overrange and underrange samples.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  ''' <history></history>
  Public ReadOnly Property OutOfRangeCount() As Integer
    Get
      ' This counts only samples passed through CurrentOutput, not samples written directly into
      ' Outputs.
      Return Me._underflowCount + Me._overflowCount
    End Get
  End Property

  ''' <summary>
  ''' Returns times inside low or high out of range.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  ''' <history></history>
  Public ReadOnly Property OutOfRangeDuration() As Double
    Get
      ' The count is converted to seconds at the sensor's own rate: 250 samples at 5000 per second
      ' is 0.05 s. The division is floating point, so a zero rate gives Infinity, or NaN when the
      ' count is also zero.
      Return Me.OutOfRangeCount / Me._samplingRate
    End Get
  End Property

  Private _overflowCount As Integer
  ''' <summary> Gets or Sets the number of overpressure samples </summary>
  Public Property OverflowCount() As Integer
    Get
      Return Me._overflowCount
    End Get
    Set(ByVal value As Integer)
      Me._overflowCount = value
    End Set
  End Property

  ''' <summary>
  ''' Processes the sensor paroms to obtain the End-diastolic (ED)  and End-systolic (ES) 
  ''' points as well as the ED and ES times.
  ''' </summary>
  ''' <param name="epochNumber">Holds the epoch number.</param>
  ''' <remarks></remarks>
  ''' <history></history>
  Public Overridable Sub ProcessEpoch(ByVal epochNumber As Integer, _
                            ByVal useResonanceFilter As Boolean)
    ' Variants are flagged as changed only while the test is measuring; this base implementation
    ' does nothing else.
    If Test.InMeasuringState Then Me._variantsChanged = True
  End Sub

  Private _sampleCount As Integer
  ''' <summary>
  ''' Gets or sets the number of samples.
  ''' </summary>
  Public Property SampleCount() As Integer
    Get
      Return Me._sampleCount
    End Get
    Set(ByVal value As Integer)
      Dim maximum As Integer = 50000
      Dim minimum As Integer = 100
      ' Accepted counts are 100 to 50000. Anything outside is logged as a warning and ignored, so
      ' the count stays 0 until a valid value is set.
      If value < minimum OrElse value > maximum Then
        ' ignore the call.
        Me.StatusMessage = "Sample count of {0} is out of range [{1},{2}]."
        Me.StatusMessage = String.Format(CultureInfo, Me.StatusMessage, value, minimum, maximum)
        LogShowWarning(Me.StatusMessage)
      ElseIf Me._sampleCount <> value Then
        Me._sampleCount = value
      End If
    End Set
  End Property

  Private _underflowCount As Integer
  ''' <summary> Gets or Sets the number of underrange samples </summary>
  Public Property UnderflowCount() As Integer
    Get
      Return Me._underflowCount
    End Get
    Set(ByVal value As Integer)
      Me._underflowCount = value
    End Set
  End Property

#End Region

#Region " RATE, CALIBRATION "

  ''' <summary>
  ''' The default is 5000 samples per second; ReadSettings uses it as the fallback when no setting
  ''' is stored.
  ''' </summary>
  Private _samplingRate As Single = 5000 ' in samples per second
  Private Const samplingRateSettingName As String = "Sampling Rate"
  ''' <summary>
  ''' Gets or sets the sampling rate.
  ''' </summary>
  ''' <value>The Frequency sample in units of Hz.</value>
  Public Overridable Property SamplingRate() As Single
    Get
      Return Me._samplingRate
    End Get
    Set(ByVal value As Single)
      Me._samplingRate = value
      ' Any assignment, even of the same value, marks the settings for writing by WriteSettings.
      Me._settingsChanged = True
    End Set
  End Property

  ''' <summary>
  ''' Sub Restore Calibration from the configuration file.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub RestoreCalibration()
    ' Restore and Store are delegated to the calibration line, which must be set.
    Me._calibrationLine.Restore()
  End Sub

  ''' <summary>
  ''' Writes calibration to the configuration file.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub StoreCalibration()
    Me._calibrationLine.Store()
  End Sub

#End Region

#Region " DISPLAY "

  Public ReadOnly Property ConversionLineMeasurandInsertion(ByVal format As String) As String
    Get
      ' In the conversion line, X is the sensor output and Y is the measurand, as CurrentOutput
      ' shows; these four captions format those end points with the caller's format.
      Return Me._calibrationLine.ConversionLine.Insertion.Y.ToString(format, CultureInfo)
    End Get
  End Property

  Public ReadOnly Property ConversionLineMeasurandOrigin(ByVal format As String) As String
    Get
      Return Me._calibrationLine.ConversionLine.Origin.Y.ToString(format, CultureInfo)
    End Get
  End Property

  Public ReadOnly Property ConversionLineOutputInsertion(ByVal format As String) As String
    Get
      Return Me._calibrationLine.ConversionLine.Insertion.X.ToString(format, CultureInfo)
    End Get
  End Property

  Public ReadOnly Property ConversionLineOutputOrigin(ByVal format As String) As String
    Get
      Return Me._calibrationLine.ConversionLine.Origin.X.ToString(format, CultureInfo)
    End Get
  End Property

  Public ReadOnly Property CurrentMeasurandCaption(ByVal format As String) As String
    Get
      Return Me._currentMeasurand.ToString(format, CultureInfo)
    End Get
  End Property

  Public ReadOnly Property CurrentOutputCaption(ByVal format As String) As String
    Get
      Return Me._currentOutput.ToString(format, CultureInfo)
    End Get
  End Property

#End Region

#Region " CONFIGURATION FILE PARSING "

  ''' <summary>
  ''' Read the Sensor Channel number from the configuration file.
  ''' </summary>
  ''' <remarks></remarks>
  Public Shared Function ReadConfigValue(ByVal kind As SensorKind, ByVal suffix As String) As Integer
    ' The "-1" default lets callers tell a missing key apart, and ConfigurationAnalogInputChannel
    ' treats it as not yet read. Text that is not numeric throws FormatException.
    AppConfigScriber.DefaultValue = "-1"
    AppConfigScriber.Key = kind.ToString(CultureInfo) & suffix
    Return Convert.ToInt32(AppConfigScriber.Value, CultureInfo)
  End Function

  ''' <summary>
  ''' Read the Sensor Channel numbers from the configuration file based on the direct and remote
  ''' mounting points.
  ''' </summary>
  ''' <remarks></remarks>
  Public Shared Function ReadConfigChannel(ByVal kind As SensorKind) As Integer
    ' The key is the kind name followed by " Sensor Channel", so each kind has its own channel
    ' entry.
    Return Sensor.ReadConfigValue(kind, " Sensor Channel")
  End Function

  ''' <summary>
  ''' Returns the gain from the configuration file.
  ''' </summary>
  ''' <value></value>
  ''' <remarks>This value is not carried within the test or kept in the database.
  ''' </remarks>
  ''' <history></history>
  Public Shared ReadOnly Property ConfigGain() As Double
    Get
      ' This reads the configuration on every call; ConfigurationAnalogInputGain is the cached
      ' form. A missing key gives a gain of 1.
      AppConfigScriber.DefaultValue = "1"
      AppConfigScriber.Key = "Gain"
      Return Convert.ToDouble(AppConfigScriber.Value, CultureInfo)
    End Get
  End Property

#End Region

End Class
