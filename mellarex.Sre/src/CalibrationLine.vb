Imports mellarex.Configuration.IniSettings
Imports mellarex.Support

''' <summary>
''' Holds two lines for one sensor: the user calibration line, which is the reference, and the
''' conversion line, which is built from measured voltages. A snapshot instance made by Store lets
''' Restore roll back a rejected candidate.
''' </summary>
Public Class CalibrationLine : Inherits BaseClass

#Region " I DISPOSABLE "

  ''' <summary>
  ''' Stops the cleanup below from running twice; the base class keeps its own flag.
  ''' </summary>
  Private disposed As Boolean

  ''' <summary>
  ''' Detaches each menu handler before disposing its menu object, disposes the snapshot, then drops
  ''' the references. MyBase.Dispose runs in Finally, so base cleanup still happens if a step here
  ''' throws.
  ''' </summary>
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If Not Me.disposed Then
        If disposing Then
          If Me.calibrationLineContextMenu IsNot Nothing Then
            RemoveHandler calibrationLineContextMenu.Popup, AddressOf Me.calibrationLineContextMenu_Popup
            Me.calibrationLineContextMenu.Dispose()
            Me.calibrationLineContextMenu = Nothing
          End If

          If Me.applyHighPointMenuItem IsNot Nothing Then
            RemoveHandler applyHighPointMenuItem.Click, AddressOf Me.applyHighPointMenuItem_Click
            Me.applyHighPointMenuItem.Dispose()
            Me.applyHighPointMenuItem = Nothing
          End If

          If Me.applyLowPointMenuItem IsNot Nothing Then
            RemoveHandler applyLowPointMenuItem.Click, AddressOf Me.applyLowPointMenuItem_Click
            Me.applyLowPointMenuItem.Dispose()
            Me.applyLowPointMenuItem = Nothing
          End If

          If Me.acceptCalibrationLineMenuItem IsNot Nothing Then
            RemoveHandler acceptCalibrationLineMenuItem.Click, AddressOf Me.acceptCalibrationLineMenuItem_Click
            Me.acceptCalibrationLineMenuItem.Dispose()
            Me.acceptCalibrationLineMenuItem = Nothing
          End If

          ' The snapshot from Store is a full CalibrationLine with its own menu objects, so it is
          ' disposed rather than just dropped.
          If Me._previousCalibrationLine IsNot Nothing Then
            Me._previousCalibrationLine.Dispose()
            Me._previousCalibrationLine = Nothing
          End If

          Me._userCalibrationLine = Nothing
          Me._conversionLine = Nothing
          Me._sensor = Nothing

          GC.SuppressFinalize(Me)

        End If

        ' Set state to disposed
        Me.disposed = True

      End If

    Finally
      MyBase.Dispose(disposing)
    End Try

  End Sub

#End Region

#Region " EVENTS "

  ''' <summary>
  ''' Raised after a low or high point is applied and after every accept attempt, whether the
  ''' candidate passed or was rolled back.
  ''' </summary>
  Public Event Updated(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " CONSTRUCTORS and DESTRUCTORS"

  Public Sub New(ByVal instanceName As String, ByVal parentSensor As Sensor)

    ' instantiate the base class
    MyBase.New(instanceName)

    ' User calibration line is defined by the User Interface. 
    ' The Acquisition conversion line is used to Convert Volts to Pressure
    ' User calibration line to be replacing the acquisition line.
    ' This assures that the pressure will not be off if a cal updates. 
    ' A cal should not update during an acquisition. 
    ' This line can be thought of as the 
    ' "currently active calibration" conversion line. 
    Me._userCalibrationLine = New LineF(PointF.Zero, New PointF(1, 1))
    ' Both lines start as the line from PointF.Zero to (1,1) until ReadSettings, ReadVariants or
    ' CopyFrom replaces them.
    Me._conversionLine = New LineF(PointF.Zero, New PointF(1, 1))

    ' keep reference to parent
    Me._sensor = parentSensor
  End Sub

  ''' <summary>
  ''' The parent sensor: its CurrentOutput supplies the measured voltage for each point, MakeOutput
  ''' writes it, and its NearOrigin and NearInsertion gate the menu items.
  ''' </summary>
  Private _sensor As Sensor

#End Region

#Region " LINES "

  ''' <summary>
  ''' User calibration line is defined by the User Interface.
  ''' Modifying this line affects the self calibration line.
  ''' </summary>
  Private _userCalibrationLine As LineF
  ''' <summary>
  ''' Assigning a line does not set _settingsChanged; SettingsChanged sees the edit only through the
  ''' assigned line's own Changed flag.
  ''' </summary>
  Public Property UserCalibrationLine() As LineF
    Get
      Return Me._userCalibrationLine
    End Get
    Set(ByVal Value As LineF)
      Me._userCalibrationLine = Value
    End Set
  End Property

  ''' <summary>
  ''' The Acquisition conversion line is used to Convert Volts to Pressure
  ''' </summary>
  Private _conversionLine As LineF
  Public Property ConversionLine() As LineF
    Get
      Return Me._conversionLine
    End Get
    Set(ByVal Value As LineF)
      Me._conversionLine = Value
    End Set
  End Property

  ''' <summary>
  ''' The inverse calibration line
  ''' </summary>
  Public ReadOnly Property TransductionLine() As LineF
    Get
      ' Rebuilt from the current conversion line on every read, so it always follows the latest
      ' slope and offset.
      Return LineF.Transpose(Me._conversionLine)
    End Get
  End Property

#End Region

#Region " SETTINGS "

  Private Const calibratedSettingName As String = "Calibrated"
  Private Const dateTimeSettingName As String = "Last Calibrated"
  Private Const durationSettingName As String = "Cal Duration"

  Private Const lowVoltageSettingName As String = "Low Voltage"
  Private Const highVoltageSettingName As String = "High Voltage"
  Private Const lowPressureSettingName As String = "Low Pressure"
  Private Const highPressureSettingName As String = "High Pressure"

  Private Const measuredLowVoltageSettingName As String = "Measured Low Voltage"
  Private Const measuredHighVoltageSettingName As String = "Measured High Voltage"

  Private Const offsetSettingName As String = "Offset"
  Private Const slopeSettingName As String = "Slope"

  ''' <summary>
  ''' Each setting is read by setting DefaultValue, then SettingName, then taking SettingValue, with
  ''' the current field value passed as the default.
  ''' </summary>
  Public Overridable Sub ReadSettings(ByVal iniScriber As Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    iniScriber.DefaultValue = Me._dateTime.ToLocalTime.ToString(Gopher.CultureInfo)
    iniScriber.SettingName = CalibrationLine.dateTimeSettingName
    Me._dateTime = CDate(iniScriber.SettingValue)

    iniScriber.DefaultValue = False
    iniScriber.SettingName = CalibrationLine.calibratedSettingName
    Me._calibrated = Convert.ToBoolean(iniScriber.SettingValue, Gopher.CultureInfo)

    iniScriber.DefaultValue = Me._duration
    iniScriber.SettingName = CalibrationLine.durationSettingName
    ' Goes through the Duration setter, so a stored value outside [0.001, 10] is logged and the
    ' current duration is kept.
    Me.Duration = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

    Dim readLineSucceeded As Boolean
    Dim readSlopeSucceeded As Boolean
    Dim message As String
    ' Slope-only mode rebuilds the conversion line from the stored Slope and Offset texts,
    ' applying each one only when it reads as a number and keeping the line's existing pressure
    ' ends.
    If Me._saveSlopeOffsetOnly Then

      iniScriber.DefaultValue = Me._conversionLine.Slope.ToString(Gopher.CultureInfo)
      iniScriber.SettingName = CalibrationLine.slopeSettingName
      Dim slopeText As String = iniScriber.SettingValue.ToString.Trim
      ' IsNumber is checked before Double.Parse, so text that fails it leaves the slope unchanged
      ' instead of throwing.
      readSlopeSucceeded = slopeText.Length > 0 AndAlso Support.Text.Manager.IsNumber(slopeText)
      If readSlopeSucceeded Then
        Me._conversionLine.SetLine(Double.Parse(slopeText, Gopher.CultureInfo), Me._conversionLine.Offset, Me._conversionLine.Origin.Y, Me._conversionLine.Insertion.Y)
        Me._conversionLine.Changed = True
      End If
      iniScriber.DefaultValue = Me._conversionLine.Offset.ToString(Gopher.CultureInfo)
      iniScriber.SettingName = CalibrationLine.offsetSettingName
      Dim offsetText As String = iniScriber.SettingValue.ToString.Trim
      readLineSucceeded = offsetText.Length > 0 AndAlso Support.Text.Manager.IsNumber(offsetText)
      If readLineSucceeded Then
        Me._conversionLine.SetLine(Me._conversionLine.Slope, Double.Parse(offsetText, Gopher.CultureInfo), Me._conversionLine.Origin.Y, Me._conversionLine.Insertion.Y)
        Me._conversionLine.Changed = True
      End If

      ' The line fails only when a read missed and the resulting slope is zero. For example, blank
      ' offset text with a stored slope of 2 is still valid, but a blank slope over a line whose
      ' slope is already 0 falls back to the fixed default below.
      Me._hasValidCalibrationLine = Not ((Not readLineSucceeded OrElse Not readSlopeSucceeded) AndAlso Me._conversionLine.Slope = 0)
      If Not Me._hasValidCalibrationLine Then
        message = "{0} failed reading a valid calibration line"
        message = String.Format(Gopher.CultureInfo, message, Me.InstanceName)
        Gopher.LogShowWarning(message)
        ' use default values
        Me._conversionLine = New LineF(0.0F, 0.0F, 3.323F, 12.0F)
      End If

    Else

      ' Full mode builds the user line from the four stored voltage and pressure values, and
      ' builds the conversion line by pairing the measured voltages with the same low and high
      ' pressures.
      Dim measuredLowAcquisitionVoltage, measuredHighAcquisitionVoltage As Single

      ' the user acquisition voltage is used
      iniScriber.DefaultValue = Me._userCalibrationLine.Origin.X
      iniScriber.SettingName = CalibrationLine.lowVoltageSettingName
      Dim lowVoltage As Single = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

      iniScriber.DefaultValue = Me._userCalibrationLine.Insertion.X
      iniScriber.SettingName = CalibrationLine.highVoltageSettingName
      Dim highVoltage As Single = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

      iniScriber.DefaultValue = Me._userCalibrationLine.Origin.Y
      iniScriber.SettingName = CalibrationLine.lowPressureSettingName
      Dim lowPressure As Single = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

      iniScriber.DefaultValue = Me._userCalibrationLine.Insertion.Y
      iniScriber.SettingName = CalibrationLine.highPressureSettingName
      Dim highPressure As Single = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

      ' Changed is cleared right after loading, so freshly read values do not count as unsaved
      ' edits in SettingsChanged.
      Me._userCalibrationLine = New LineF(lowVoltage, lowPressure, highVoltage, highPressure)

      Me._userCalibrationLine.Changed = False

      ' The measured voltages default to the conversion line's current ends, so a file without
      ' them keeps the previous measurement.
      iniScriber.DefaultValue = Me._conversionLine.Origin.X
      iniScriber.SettingName = CalibrationLine.measuredLowVoltageSettingName
      measuredLowAcquisitionVoltage = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

      iniScriber.DefaultValue = Me._conversionLine.Insertion.X
      iniScriber.SettingName = CalibrationLine.measuredHighVoltageSettingName
      measuredHighAcquisitionVoltage = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

      ' Takes lowPressure and highPressure from the user settings, so at this point both lines
      ' share their pressure ends.
      Me._conversionLine = New LineF(measuredLowAcquisitionVoltage, lowPressure, measuredHighAcquisitionVoltage, highPressure)

      Me._conversionLine.Changed = False

      ' An empty default means a missing Slope or Offset fails the length check and leaves the
      ' line built from the measured points untouched.
      iniScriber.DefaultValue = String.Empty
      iniScriber.SettingName = CalibrationLine.slopeSettingName
      Dim slopeText As String = iniScriber.SettingValue.ToString.Trim
      readSlopeSucceeded = slopeText.Length > 0 AndAlso Support.Text.Manager.IsNumber(slopeText)
      If readSlopeSucceeded Then
        Me._conversionLine.SetLine(Double.Parse(slopeText, Gopher.CultureInfo), Me._userCalibrationLine.Offset, Me._conversionLine.Origin.Y, Me._userCalibrationLine.Insertion.Y)
      End If
      iniScriber.DefaultValue = String.Empty
      iniScriber.SettingName = CalibrationLine.offsetSettingName
      Dim offsetText As String = iniScriber.SettingValue.ToString.Trim
      readLineSucceeded = offsetText.Length > 0 AndAlso Support.Text.Manager.IsNumber(offsetText)
      If readLineSucceeded Then
        Me._conversionLine.SetLine(Me._conversionLine.Slope, Double.Parse(offsetText, Gopher.CultureInfo), Me._userCalibrationLine.Origin.Y, Me._userCalibrationLine.Insertion.Y)
      End If
      ' Unlike slope-only mode, both numbers must parse here; a file lacking either gives
      ' HasValidCalibrationLine False but keeps the loaded line.
      Me._hasValidCalibrationLine = readLineSucceeded AndAlso readSlopeSucceeded

    End If

    ' In either mode the lines just read become the snapshot that a refused calibration restores.
    Me.Store()

  End Sub

  ''' <summary>
  ''' Writes only when SettingsChanged is true, then clears both line flags and _settingsChanged, so
  ''' a second call with no edits in between writes nothing.
  ''' </summary>
  Public Overridable Sub WriteSettings(ByVal iniScriber As Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    If Me.SettingsChanged Then

      iniScriber.SettingName = CalibrationLine.slopeSettingName
      iniScriber.SettingValue = Me._conversionLine.Slope

      iniScriber.SettingName = CalibrationLine.offsetSettingName
      iniScriber.SettingValue = Me._conversionLine.Offset

      iniScriber.SettingName = CalibrationLine.dateTimeSettingName
      iniScriber.SettingValue = Me._dateTime.ToLocalTime.ToString(Gopher.CultureInfo)

      iniScriber.SettingName = CalibrationLine.calibratedSettingName
      iniScriber.SettingValue = Me._calibrated

      iniScriber.SettingName = CalibrationLine.durationSettingName
      iniScriber.SettingValue = Me._duration

      ' Slope, offset, time, the calibrated flag and the duration are always saved; the six point
      ' values are saved only in full mode, matching what ReadSettings reads back in that mode.
      If Not Me._saveSlopeOffsetOnly Then

        iniScriber.SettingName = CalibrationLine.lowVoltageSettingName
        iniScriber.SettingValue = Me.UserCalibrationLine.Origin.X

        iniScriber.SettingName = CalibrationLine.highVoltageSettingName
        iniScriber.SettingValue = Me.UserCalibrationLine.Insertion.X

        iniScriber.SettingName = CalibrationLine.measuredLowVoltageSettingName
        iniScriber.SettingValue = Me._conversionLine.Origin.X

        iniScriber.SettingName = CalibrationLine.lowPressureSettingName
        iniScriber.SettingValue = Me._userCalibrationLine.Origin.Y

        iniScriber.SettingName = CalibrationLine.measuredHighVoltageSettingName
        iniScriber.SettingValue = Me._conversionLine.Insertion.X

        iniScriber.SettingName = CalibrationLine.highPressureSettingName
        iniScriber.SettingValue = Me._userCalibrationLine.Insertion.Y

      End If

      Me._userCalibrationLine.Changed = False
      Me._conversionLine.Changed = False

      Me._settingsChanged = False

    End If

  End Sub

  ''' <summary>
  ''' Reads from the legacy log file
  ''' </summary>
  Public Function ReadVariants(ByVal reader As System.IO.BinaryReader, ByVal ini As Configuration.IniSettings.Scriber, ByVal ignoreData As Boolean) As Boolean
    ' Fields are read in a fixed order totalling 36 bytes per record: two doubles, an Int32, a
    ' double and two singles. All of them are read even when ignoreData is set, so the stream
    ' stays positioned at the next record.
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If ini Is Nothing Then Throw New ArgumentNullException("ini")

    ' Get the calibratioN Line
    Dim Slope As Double = reader.ReadDouble
    Dim offset As Double = reader.ReadDouble

    'if calibration line is driven from the screen 0 = manual; 1 = auto calibration
    ' if the calibration is operational; 0 = off; 1 = on
    reader.ReadInt32()

    'Average voltage measured during manual calibration 28 points
    reader.ReadDouble()

    'While degassing used to calculate output pressure.
    Dim lowVoltage As Single = reader.ReadSingle
    Dim highVoltage As Single = reader.ReadSingle

    ' Returns before touching any state, so an ignored record leaves the lines and flags as they
    ' were.
    If ignoreData Then Return True

    Me._conversionLine.SetLine(offset, Slope, lowVoltage, highVoltage)
    Me._conversionLine.Changed = True
    ' Valid only when the slope is positive, so zero and negative slopes from the file both fall
    ' back to the default line.
    Me._hasValidCalibrationLine = Me._conversionLine.Slope > 0

    If Not Me._hasValidCalibrationLine Then
      Dim message As String
      message = "Failed reading a valid slope (={0}) from the legacy file."
      message = String.Format(Gopher.CultureInfo, message, offset)
      Gopher.LogShowWarning(message)
      ' use default values
      Me._conversionLine = New LineF(0.8F, lowVoltage, 3.2F, highVoltage)
      message = "Using default calibration line assuming 0.8 and 3.2 volts for low and high pressures, respectively."
      Gopher.LogShowInfoUser(message)
    End If

    ' Only the explicit flag is cleared; on the valid path SettingsChanged still reports true
    ' through the Changed flag set on the conversion line above.
    Me._settingsChanged = False

    Return True

  End Function

  ''' <summary>
  ''' Returns false if the acquisition line exceeds the user calibration line.  
  ''' </summary>
  ''' <remarks>
  ''' Store before calling this routine.  
  ''' If returns false then restore the original line, before this routine was called.
  ''' This assures that calibration will enforce a limit to the validity of the calibration.
  ''' </remarks>
  Public Function AcceptCalibrationLine() As Boolean

    ' Passes only when LineF.Equals judges the candidate within 0.1 of the user line. A pass
    ' stores a new snapshot and a failure copies the last one back, so Store (or ReadSettings,
    ' which ends with it) must have run at least once or Restore throws ArgumentNullException.
    If Me._conversionLine.Equals(Me._userCalibrationLine, 0.1) Then
      ' Accept the acquisition line as the actual conversion line.
      Me._hasValidCalibrationLine = True
      Me._settingsChanged = True
      Me._calibrated = True
      ' The time is set before Store, so the snapshot carries the accepted time.
      Me._dateTime = Date.Now
      ' hold copy of the line vas before restoring
      Me.Store()
      RaiseEvent Updated(Me, New System.EventArgs())
      Me.StatusMessage = "Accepted."
      Return True
    Else
      ' calibration failed; Restore original line
      Me.StatusMessage = String.Format(Gopher.CultureInfo, "Candidate calibration line [({0:0.0},{1:0}),({2:0.0},{3:0})] ignored because it is out of range of the standard calibration line [({4:0.0},{5:0}),({6:0.0},{7:0})].", Me._conversionLine.Origin.X, Me._conversionLine.Origin.Y, Me._conversionLine.Insertion.X, Me._conversionLine.Insertion.Y, Me._userCalibrationLine.Origin.X, Me._userCalibrationLine.Origin.Y, Me._userCalibrationLine.Insertion.X, Me._userCalibrationLine.Insertion.Y)
      Me.Restore()
      RaiseEvent Updated(Me, New System.EventArgs())
      Return False
    End If

  End Function

  ''' <summary>
  ''' Replaces only the high end: it keeps the current low voltage, takes both pressures from the
  ''' user line and uses the sensor's CurrentOutput as the new high voltage.
  ''' </summary>
  Public Sub ApplyHighCalibrationOutput()

    ' load the acquisition calibration line High Output 2
    ' Restores the calibration line.
    ' This assures that the calibration line is always within its valid limits before it is changed. 

    Me._conversionLine.SetLine(Me._conversionLine.Origin.X, Me._userCalibrationLine.Origin.Y, Me._sensor.CurrentOutput, Me._userCalibrationLine.Insertion.Y)
    ' if the point is set and nothing changed then calibration line is valid
    Me._highpointSet = True
    ' Validity can only drop here: it stays true only if it was already true and the conversion
    ' line does not report Changed after SetLine.
    Me._hasValidCalibrationLine = Me._hasValidCalibrationLine AndAlso Not Me._conversionLine.Changed

    RaiseEvent Updated(Me, New System.EventArgs())

  End Sub

  ''' <summary>
  ''' Mirror of the high-point method: it keeps the current high voltage and uses CurrentOutput for
  ''' the low end.
  ''' </summary>
  Public Sub ApplyLowCalibrationOutput()

    ' load the acquisition calibration line low output 1
    ' Restores the calibration line.
    ' This assures that the calibration line is always within its valid limits before it is changed. 

    Me._conversionLine.SetLine(Me._sensor.CurrentOutput, Me._userCalibrationLine.Origin.Y, Me._conversionLine.Insertion.X, Me._userCalibrationLine.Insertion.Y)

    ' if the point is set and nothing changed then calibration line is valid
    Me._lowPointSet = True
    Me._hasValidCalibrationLine = Me._hasValidCalibrationLine AndAlso Not Me._conversionLine.Changed

    RaiseEvent Updated(Me, New System.EventArgs())

  End Sub

  Private _calibrated As Boolean
  Public Property Calibrated() As Boolean
    Get
      Return Me._calibrated
    End Get
    Set(ByVal Value As Boolean)
      Me._calibrated = Value
    End Set
  End Property

  ''' <summary>
  ''' Covers only the two lines' own flags, unlike SettingsChanged, which also counts edits to name,
  ''' duration, rate, CopyFrom and accept.
  ''' </summary>
  Public ReadOnly Property Changed() As Boolean
    Get
      Return Me._userCalibrationLine.Changed OrElse Me._conversionLine.Changed
    End Get
  End Property

  ''' <summary>
  ''' Resets the point and accepted flags and the menu checks, but leaves both lines and
  ''' HasValidCalibrationLine as they are.
  ''' </summary>
  Public Sub ClearCalibrationLineStatus()
    Me._lowPointSet = False
    Me._highpointSet = False
    Me._calibrated = False
    Me.applyLowPointMenuItem.Checked = False
    Me.applyHighPointMenuItem.Checked = False
  End Sub

  ''' <summary>
  ''' Duration, rate and name go through their property setters, so range and no-change checks apply
  ''' and an empty source name is not copied. The sensor, slope-only mode and snapshot are not
  ''' copied, and the target is always marked as changed.
  ''' </summary>
  Public Sub CopyFrom(ByVal sourceCalibrationLine As CalibrationLine)
    If sourceCalibrationLine Is Nothing Then Throw New ArgumentNullException("sourceCalibrationLine")

    Me.Duration = sourceCalibrationLine.Duration
    Me.Calibrated = sourceCalibrationLine.Calibrated
    ' Both lines are rebuilt as new LineF objects from the source's lines rather than sharing the
    ' source's references.
    Me._conversionLine = New LineF(sourceCalibrationLine._conversionLine)
    Me._dateTime = sourceCalibrationLine.DateTime
    Me._lowPointSet = sourceCalibrationLine._lowPointSet
    Me._highpointSet = sourceCalibrationLine._highpointSet
    Me._hasValidCalibrationLine = sourceCalibrationLine.HasValidCalibrationLine
    Me.InstanceName = sourceCalibrationLine.InstanceName
    Me.Name = sourceCalibrationLine.Name
    Me.SamplingRate = sourceCalibrationLine.SamplingRate
    Me.StatusMessage = sourceCalibrationLine.StatusMessage
    Me._userCalibrationLine = New LineF(sourceCalibrationLine._userCalibrationLine)
    Me._settingsChanged = True
  End Sub

  ''' <summary>
  ''' Starts at construction time; it is set on accept and loaded by ReadSettings and CopyFrom.
  ''' </summary>
  Private _dateTime As Date = Date.Now
  Public ReadOnly Property DateTime() As Date
    Get
      Return Me._dateTime
    End Get
  End Property

  Private _duration As Single = 0.5
  Public Property Duration() As Single
    Get
      Return Me._duration
    End Get
    Set(ByVal Value As Single)
      ' Checks that the value is in the correct range. 

      Dim durationMaximum As Single = 10
      Dim durationMinimum As Single = 0.001
      Dim resolution As Single = 0.001
      ' Out-of-range values are logged and dropped, and changes of 0.001 or less are ignored
      ' without marking settings as changed; for example, going from 0.5 to 0.5005 leaves 0.5.
      If Value < durationMinimum OrElse Value > durationMaximum Then
        Me.StatusMessage = "Calibration duration {0} is out of range [{1},{2}]."
        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, Value, durationMinimum, durationMaximum)
        Gopher.LogShowWarning(Me.StatusMessage)
      ElseIf (Math.Abs(Me._duration - Value) > resolution) Then
        Me._duration = Value
        Me._settingsChanged = True
      End If
    End Set
  End Property

  Private _hasValidCalibrationLine As Boolean
  Public ReadOnly Property HasValidCalibrationLine() As Boolean
    Get
      Return Me._hasValidCalibrationLine
    End Get
  End Property

  Private _lowPointSet As Boolean
  Public ReadOnly Property LowPointSet() As Boolean
    Get
      Return Me._lowPointSet
    End Get
  End Property

  Private _highpointSet As Boolean
  Public ReadOnly Property HighpointSet() As Boolean
    Get
      Return Me._highpointSet
    End Get
  End Property

  ''' <summary>
  ''' The menu enables Accept only when both points are set.
  ''' </summary>
  Public ReadOnly Property LineSet() As Boolean
    Get
      Return Me._lowPointSet AndAlso Me._highpointSet
    End Get
  End Property

  ''' <summary>
  ''' Adds noise to the output
  ''' </summary>
  Public Sub MakeOutput(ByVal averageLevel As Single)
    ' setup the noise
    Dim noise As Single = 0.001F * Convert.ToSingle(New Random(Date.Now.Second).NextDouble()) * (Me._userCalibrationLine.Origin.X + Me._userCalibrationLine.Insertion.X)
    ' The noise is a non-negative amount up to 0.001 times the sum of the user line's two X
    ' values; for example, 0.8 and 3.2 add at most 0.004 to averageLevel. Random is seeded with
    ' the current second, so calls within the same second add the same noise.
    Me._sensor.CurrentOutput = averageLevel + noise
  End Sub

  Private _name As String = String.Empty
  Public Property Name() As String
    Get
      Return Me._name
    End Get
    Set(ByVal Value As String)
      ' Null or empty values are ignored, so this setter can never clear the name.
      If Value Is Nothing OrElse Value.Length = 0 Then
        Return
      End If
      If Me._name Is Nothing OrElse Me._name.Length = 0 OrElse Not Me._name.Equals(Value) Then
        Me._name = Value
        Me._settingsChanged = True
      End If
    End Set
  End Property

  ''' <summary>
  ''' A strict comparison against the user line's insertion X: a value of 3.15 with an insertion of
  ''' 3.2 and an offset of 0.1 gives 0.05 &lt; 0.1, so true; an offset of 0.05 gives false.
  ''' </summary>
  Public Function NearInsertion(ByVal value As Single, ByVal offset As Single) As Boolean
    Return Math.Abs(value - Me._userCalibrationLine.Insertion.X) < offset
  End Function

  ''' <summary>
  ''' The same strict test, made against the user line's origin X.
  ''' </summary>
  Public Function NearOrigin(ByVal value As Single, ByVal offset As Single) As Boolean
    Return Math.Abs(value - Me._userCalibrationLine.Origin.X) < offset
  End Function

  Private _previousCalibrationLine As CalibrationLine
  Protected ReadOnly Property PreviousCalibrationLine() As CalibrationLine
    Get
      Return Me._previousCalibrationLine
    End Get
  End Property

  ''' <summary>
  ''' Needs a prior Store; with no snapshot, CopyFrom throws ArgumentNullException.
  ''' </summary>
  Public Sub Restore()
    Me.CopyFrom(Me._previousCalibrationLine)
  End Sub

  Private _samplingRate As Single = 600
  Public Property SamplingRate() As Single
    Get
      Return Me._samplingRate
    End Get
    Set(ByVal Value As Single)
      ' Checks that the value is in the correct range. 

      Dim samplingRateMaximum As Single = 50000
      Dim samplingRateMinimum As Single = 1
      Dim resolution As Single = 0.1
      ' Values outside [1, 50000] are logged and dropped, and changes of 0.1 or less are ignored;
      ' for example, going from 600 to 600.05 keeps 600.
      If Value < samplingRateMinimum OrElse Value > samplingRateMaximum Then
        Me.StatusMessage = "Calibration sampling rate of {0} is out of range [{1},{2}]."
        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, Value, samplingRateMinimum, samplingRateMaximum)
        Gopher.LogShowWarning(Me.StatusMessage)
      ElseIf (Math.Abs(Me._samplingRate - Value) > resolution) Then
        Me._samplingRate = Value
        Me._settingsChanged = True
      End If
    End Set
  End Property

  ''' <summary>
  ''' Protected, so only a derived class can switch ReadSettings and WriteSettings to the
  ''' slope-and-offset format.
  ''' </summary>
  Private _saveSlopeOffsetOnly As Boolean
  Protected Property SaveSlopeOffsetOnly() As Boolean
    Get
      Return Me._saveSlopeOffsetOnly
    End Get
    Set(ByVal Value As Boolean)
      Me._saveSlopeOffsetOnly = Value
    End Set
  End Property

  Private _settingsChanged As Boolean
  Public ReadOnly Property SettingsChanged() As Boolean
    Get
      ' True after any property edit, CopyFrom, accept or line change; WriteSettings clears all
      ' three sources.
      Return Me._settingsChanged OrElse Me._userCalibrationLine.Changed OrElse Me._conversionLine.Changed
    End Get
  End Property

  ''' <summary>Stores the last calibration point already done.
  ''' </summary>
  Public Sub Store()
    ' The snapshot is created once with this instance's name and sensor, then overwritten on each
    ' later Store.
    If Me._previousCalibrationLine Is Nothing Then
      Me._previousCalibrationLine = New CalibrationLine(Me.InstanceName, Me._sensor)
    End If
    Me._previousCalibrationLine.CopyFrom(Me)
  End Sub

#End Region

#Region " MENU "

  ''' <summary>
  ''' Every CalibrationLine, snapshots included, gets its own menu objects;
  ''' CreateCalibrationLineContextMenu fills the menu.
  ''' </summary>
  Private calibrationLineContextMenu As New ContextMenu
  Private applyLowPointMenuItem As New MenuItem("Set &Low Point")
  Private applyHighPointMenuItem As New MenuItem("Set &High Point")
  Private acceptCalibrationLineMenuItem As New MenuItem("&Accept Calibration")

  ''' <summary>
  ''' Returns a pop-up context menu for the sensor
  ''' </summary>
  Public Function CreateCalibrationLineContextMenu() As ContextMenu

    ' Clearing first keeps repeated calls from listing the items twice.
    Me.calibrationLineContextMenu.MenuItems.Clear()

    Me.calibrationLineContextMenu.MenuItems.Add(Me.applyLowPointMenuItem)
    Me.calibrationLineContextMenu.MenuItems.Add(Me.applyHighPointMenuItem)
    Dim Separator As MenuItem = New MenuItem("-")
    Me.calibrationLineContextMenu.MenuItems.Add(Separator)
    Me.calibrationLineContextMenu.MenuItems.Add(Me.acceptCalibrationLineMenuItem)

    AddHandler calibrationLineContextMenu.Popup, AddressOf Me.calibrationLineContextMenu_Popup

    AddHandler applyHighPointMenuItem.Click, AddressOf Me.applyHighPointMenuItem_Click
    AddHandler applyLowPointMenuItem.Click, AddressOf Me.applyLowPointMenuItem_Click

    AddHandler acceptCalibrationLineMenuItem.Click, AddressOf Me.acceptCalibrationLineMenuItem_Click

    Return Me.calibrationLineContextMenu

  End Function

  ''' <summary>
  ''' Disable State machine commands under the appropriate conditions
  ''' </summary>
  Private Sub calibrationLineContextMenu_Popup(ByVal sender As Object, ByVal e As EventArgs)
    ' Refreshed on each pop-up: Accept needs both points set, and each point item is enabled only
    ' while the sensor reports its output near that end.
    Me.acceptCalibrationLineMenuItem.Enabled = Me.LineSet
    Me.acceptCalibrationLineMenuItem.Checked = Me.Calibrated
    Me.applyHighPointMenuItem.Enabled = Me._sensor.NearInsertion()
    Me.applyHighPointMenuItem.Checked = Me._highpointSet
    Me.applyLowPointMenuItem.Enabled = Me._sensor.NearOrigin()
    Me.applyLowPointMenuItem.Checked = Me._lowPointSet
  End Sub

  Private Sub acceptCalibrationLineMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    ' The Boolean result is dropped; the outcome reaches listeners through Updated and
    ' StatusMessage.
    Me.AcceptCalibrationLine()
  End Sub

  Private Sub applyHighPointMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    Me.ApplyHighCalibrationOutput()
  End Sub

  Private Sub applyLowPointMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    Me.ApplyLowCalibrationOutput()
  End Sub

#End Region

End Class
