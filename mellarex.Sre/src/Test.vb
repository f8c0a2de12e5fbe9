Imports System.Drawing.Drawing2D
Imports System.IO
Imports mellarex.Drawing
Imports mellarex.Dsp
Imports mellarex.IO
Imports Math = System.Math

Partial Public Class Test
  Inherits BaseClass

  ''' <summary>
  ''' Raised after each processed epoch; on the last epoch of a measuring run it is raised before
  ''' the final averages are computed.
  ''' </summary>
  Public Event TestDone(ByVal sender As Object, ByVal e As System.EventArgs)
  Public Event EpochDone(ByVal sender As Object, ByVal e As System.EventArgs)

  Public Const TitleLength As Integer = 64
  Public Const DetailsLength As Integer = 256

#Region " CONSTRUCTORS "

  ''' <summary>
  ''' Chains to the named constructor for the protocol and sensors, then creates the state and
  ''' substate objects, so both start in their own NONE state.
  ''' </summary>
  Public Sub New()
    Me.New("Test")
    Me._noneState = New State("NONE")
    Me._readyState = New State("READY")
    Me._calibratingState = New State("CALIBRATING")
    Me._measureState = New State("MEASURE")
    Me._measuringState = New State("MEASURING")
    Me._retrieveState = New State("RETRIEVE")
    Me._currentState = Me._noneState
    Me._noneSubstate = New State("NONE")
    Me._idlingSubstate = New State("IDLING")
    Me._collectingSubstate = New State("COLLECTING")
    Me._computingSubstate = New State("COMPUTING")
    Me._preparingSubstate = New State("PREPARING")
    Me._printingSubstate = New State("PRINTING")
    Me._reportingSubstate = New State("REPORTING")
    Me._reviewingSubstate = New State("REVIEWING")
    Me._retrievingSubstate = New State("RETRIEVING")
    Me._currentSubState = Me._noneSubstate
  End Sub

  ''' <summary>
  ''' Builds the protocol and three sensors: a direct-mount and a remote-mount differential pressure
  ''' sensor and a supply voltage sensor, each tagged with its kind. The state objects are built in
  ''' the parameterless constructor, not here.
  ''' </summary>
  Public Sub New(ByVal instanceName As String)
    MyBase.New(instanceName)
    Me._protocol = New Sre.Protocol
    Me._directMountSensor = New DPSensor("Direct Mount")
    Me._directMountSensor.Kind = SensorKind.Direct
    Me._supplySensor = New VoltageSensor("Supply")
    Me._supplySensor.Kind = SensorKind.Supply
    Me._remoteMountSensor = New DPSensor("Remote Mount")
    Me._remoteMountSensor.Kind = SensorKind.Remote
  End Sub

#End Region

#Region " DISPOSE "

  Private disposed As Boolean

  ''' <summary>
  ''' Performs class specific tasks prior to deallocating the resources.
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The Finally block makes the base class dispose run even when one of the owned objects throws
    ' while disposing.
    Try
      ' The disposed flag makes repeated calls skip the release work, so each owned sensor and the
      ' protocol is disposed at most once.
      If Not Me.disposed Then
        If disposing Then

          ' dispose of the managed objects
          If _directMountSensor IsNot Nothing Then
            _directMountSensor.Dispose()
            _directMountSensor = Nothing
          End If

          If _remoteMountSensor IsNot Nothing Then
            _remoteMountSensor.Dispose()
            _remoteMountSensor = Nothing
          End If

          If _supplySensor IsNot Nothing Then
            _supplySensor.Dispose()
            _supplySensor = Nothing
          End If

          If _protocol IsNot Nothing Then
            _protocol.Dispose()
            _protocol = Nothing
          End If

          ' Take this object off the finalization(Queue) and prevent finalization code for this object
          ' from executing a second time.
          GC.SuppressFinalize(Me)

        End If

        ' Set whether or not disposing is true, so later calls skip the managed release step.
        Me.disposed = True

      End If

    Finally

      ' Invoke the base class dispose method
      MyBase.Dispose(disposing)

    End Try

  End Sub

#End Region



#Region " SETTINGS OVERRIDES "

  Private _metafileSettingsChanged As Boolean
  ''' <summary>
  ''' True when the test's own metadata flag or any sensor in the all-sensors list reports changed
  ''' metadata. The list must already exist, which ReadMetafile or AllocateAllSensors ensures.
  ''' </summary>
  Public Overloads ReadOnly Property MetafileSettingsChanged() As Boolean
    Get
      Dim changed As Boolean = Me._metafileSettingsChanged
      Dim index As Integer
      For index = 0 To Me._allSensors.Count - 1
        changed = changed OrElse Me(index).MetafileSettingsChanged
      Next
      Return changed
    End Get
  End Property

  Private _settingsChanged As Boolean

  ''' <summary>
  ''' Same combination as MetafileSettingsChanged but for settings: the test's own flag set by the
  ''' Duration setter, or any sensor's flag.
  ''' </summary>
  Public Overloads ReadOnly Property SettingsChanged() As Boolean
    Get
      Dim changed As Boolean = Me._settingsChanged
      Dim index As Integer
      For index = 0 To Me._allSensors.Count - 1
        changed = changed OrElse Me(index).SettingsChanged
      Next
      Return changed
    End Get
  End Property

  Private Const durationSettingName As String = "Duration"
  ''' <summary>
  ''' Marks the average leak flow as not yet computed; ReadSettings resets the average to this value
  ''' before a new run.
  ''' </summary>
  Private Const emptyPositiveValue As Single = -1
  ''' <summary>
  ''' Also used as the number of message-pump passes after each epoch, so the user interface can
  ''' repaint during long processing.
  ''' </summary>
  Private Const defaultSreSegments As Integer = 10

  ''' <summary>
  ''' Byte offset in the voltages file where the next epoch's sensor voltages start.
  ''' ProcessDataFromDisk sets it from the file map, and each read moves it past the record it
  ''' consumed.
  ''' </summary>
  Private _nextVoltagesFileLocation As Int64

  ''' <summary>
  ''' Every read and write re-selects the Test section because sensor and protocol calls may leave
  ''' the scriber pointing at their own sections.
  ''' </summary>
  Private Shared Sub applySectionName(ByVal iniscriber As Configuration.IniSettings.Scriber)
    iniscriber.SectionName = "Test"
  End Sub

  ' ReadMetafile reads the transmitter contributions
  Public Sub ReadMetafile(ByVal iniScriber As Configuration.IniSettings.Scriber)

    ' Allocates the sensor list before reading, so each sensor's metadata is read in list order:
    ' direct, remote when the program uses one, then supply.
    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If

    ' allocate program sensors--in order.
    Me.AllocateAllSensors()
    applySectionName(iniScriber)

    ' Cleared before the sensors read, so after the read only the sensors' own flags can report a
    ' change.
    Me._metafileSettingsChanged = False

    Dim scrIndex As Integer
    For scrIndex = 0 To Me._allSensors.Count - 1
      Me(scrIndex).ReadMetafile(iniScriber)
    Next

  End Sub

  ''' <summary>ReadSettings reads the test settings from the application settings.</summary>
  Public Sub ReadSettings(ByVal iniScriber As Configuration.IniSettings.Scriber)

    ' Order matters: the metadata read allocates the sensors, the duration and protocol follow,
    ' then the DP sensor list is built before each sensor reads its calibration points.
    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If

    ' read sensor metafiles
    Me.ReadMetafile(iniScriber)

    ' read settings
    applySectionName(iniScriber)

    ' The current duration is the default, so a missing setting keeps the 105 second initial
    ' value; the value then passes through the Duration setter's range check.
    iniScriber.DefaultValue = Me.Duration
    iniScriber.SettingName = durationSettingName
    Me.Duration = Convert.ToSingle(iniScriber.SettingValue)
    Me._title = String.Empty           ' initialize the test title
    Me._details = String.Empty         ' initialize the test details
    ' Resets the per-run results so a new test does not show the previous run's flow or title.
    Me._averageGleFlow = emptyPositiveValue
    Me._startTime = Date.Now

    ' Read the protocol
    Me.Protocol.ReadSettings(iniScriber)

    ' The Title and Details setters ignore empty values with a warning, so an empty configured
    ' title leaves the field empty as reset above.
    Me.Title = Me.Protocol.ConfigTestTitle
    Me.Details = Me.Protocol.ConfigTestDetails

    ' initialize the test sensors
    Me.AllocateDPSensors()

    Dim scrIndex As Integer

    ' read calibration points
    For scrIndex = 0 To Me._allSensors.Count - 1
      Me(scrIndex).ReadSettings(iniScriber)
    Next

    ' Writes straight back so any settings that were missing and defaulted are saved; duration and
    ' metadata are written only if the duration changed.
    Me.WriteSettings(iniScriber)

    ' make sure we are in a default state
    Me.CurrentSubState = Me.IdlingSubstate

  End Sub

  ''' <summary>
  ''' WriteMetafile writes the transmitter variables to the user settings.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub WriteMetafile(ByVal iniScriber As Configuration.IniSettings.Scriber)

    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If

    applySectionName(iniScriber)

    ' Cleared even though only the sensors write here, so MetafileSettingsChanged afterwards
    ' reflects only the sensors' flags.
    Me._metafileSettingsChanged = False

    Dim scrIndex As Integer
    For scrIndex = 0 To Me._allSensors.Count - 1
      Me(scrIndex).WriteMetafile(iniScriber)
    Next

  End Sub

  ''' <summary>
  ''' Duration and metadata are written only when the duration has changed since the last write; the
  ''' protocol and each sensor always write their own settings.
  ''' </summary>
  Public Sub WriteSettings(ByVal iniScriber As Configuration.IniSettings.Scriber)

    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If

    ' write test metadata
    If Me._settingsChanged Then

      ' write metadata
      Me.WriteMetafile(iniScriber)

      ' write settings
      applySectionName(iniScriber)

      iniScriber.SettingName = durationSettingName
      iniScriber.SettingValue = Me._duration

      ' Cleared after the write so a later call skips the duration unless the Duration setter
      ' changes it again.
      Me._settingsChanged = False

    Else

      applySectionName(iniScriber)

    End If

    Me.Protocol.WriteSettings(iniScriber)

    Dim scrIndex As Integer
    For scrIndex = 0 To Me._allSensors.Count - 1
      Me(scrIndex).WriteSettings(iniScriber)
    Next

  End Sub

#End Region

#Region " DATA STREAMING and FILE "

  ''' <summary>
  ''' While the file manager points at an archived data file the voltages are not appended, so
  ''' reviewing an archive never alters it.
  ''' </summary>
  Private Sub appendSensorsVoltages(ByVal manager As FileManager)
    If manager Is Nothing Then
      Throw New ArgumentNullException("manager")
    End If

    If manager.IsArchiveActiveDataFile Then

      ' skip appending test data if In Archive state

    Else

      ' append the voltages to the active file
      appendSensorsVoltages(manager.ActiveVoltagesFilePathName)

    End If

  End Sub

  ''' <summary>
  ''' The file must already exist because the writer opens it for append. Each call appends one
  ''' epoch: direct-mount voltages first, then remote-mount voltages when the protocol measures leak
  ''' flow.
  ''' </summary>
  Private Sub appendSensorsVoltages(ByVal filePathName As String)

    If Not System.IO.File.Exists(filePathName) Then
      Throw New BaseException("Failed appending test data-file not found.")
    End If

    Dim writer As BinaryWriter = FileManager.OpenBinaryWriter(filePathName, FileMode.Append)
    Try

      Me._directMountSensor.WriteVoltages(writer)
      If Me._protocol.MeasuresGle Then

        Me._remoteMountSensor.WriteVoltages(writer)

      End If

    Catch

      ' Rethrows unchanged; the Finally block closes the writer on both paths.
      Throw

    Finally

      FileManager.CloseBinaryWriter(writer)

    End Try

  End Sub

  ''' <summary>
  ''' Only files in format 5 or 6 hold per-epoch voltages in this layout; for other formats nothing
  ''' is read and the file location is not moved.
  ''' </summary>
  Private Sub readSensorsVoltages(ByVal manager As Sre.FileManager)
    If manager.Header.SreFileVersion6 OrElse manager.Header.SreFileVersion5 Then

      ' use the current voltage location set in the ReadBuffers.
      Me._nextVoltagesFileLocation = Me.readSensorsVoltages(manager.ActiveVoltagesFilePathName, Me._nextVoltagesFileLocation, manager)

    End If
  End Sub

  ''' <summary>
  ''' Opens the file afresh for each epoch, seeks to the saved offset, reads one record and returns
  ''' the offset just after it. For example, a record starting at offset 4096 that holds 800 bytes
  ''' returns 4896 for the next epoch.
  ''' </summary>
  Private Function readSensorsVoltages(ByVal filePathName As String, ByVal location As Long, ByVal manager As Sre.FileManager) As Int64

    If Not System.IO.File.Exists(filePathName) Then
      Throw New BaseException("Failed reading transmitters data--file not found.")
    End If

    Dim reader As BinaryReader = FileManager.OpenBinaryReader(filePathName)
    Try
      reader.BaseStream.Seek(location, SeekOrigin.Begin)
      ' The reader is closed in the Finally block after the position has been captured as the
      ' return value.
      Return Me.readSensorsVoltages(reader, manager)
    Catch

      Throw

    Finally

      FileManager.CloseBinaryReader(reader)

    End Try

  End Function

  ''' <summary>
  ''' Must read in the same order that appendSensorsVoltages writes. Remote voltages are read only
  ''' for format 6 files whose protocol measures leak flow, so format 5 records hold direct-mount
  ''' data only.
  ''' </summary>
  Private Function readSensorsVoltages(ByVal reader As IO.BinaryReader, ByVal manager As Sre.FileManager) As Int64

    If reader Is Nothing Then
      Throw New ArgumentNullException("reader")
    End If
    If manager Is Nothing Then
      Throw New ArgumentNullException("manager")
    End If

    Me._directMountSensor.ReadVoltages(reader, manager)
    ' read the meter voltage.
    If manager.Test.Protocol.MeasuresGle AndAlso manager.Header.SreFileVersion6 Then
      Me._remoteMountSensor.ReadVoltages(reader, manager)
    End If

    ' The stream position after the reads is the start of the next epoch's record.
    Return reader.BaseStream.Position

  End Function

  ''' <summary>Reads buffers for current epoch from diskets.</summary>
  Public Sub ReadBuffers(ByVal reader As IO.BinaryReader, ByVal manager As Sre.FileManager)

    If manager Is Nothing Then
      Throw New ArgumentNullException("manager")
    End If
    If reader Is Nothing Then
      Throw New ArgumentNullException("reader")
    End If

    If manager.Header.SreFileVersion6 Then
      Me.readSre6Buffers(reader, manager)
    Else
      Me.readLegacyBuffers(reader, manager)
    End If

  End Sub

  ''' <summary>
  ''' Reads the legacy leak-flow block of a pre-format-6 file. Both branches consume the same
  ''' sequence of fields, so the reader ends at the same position whether or not the values are
  ''' kept. Returns False, with a warning, for a format 6 file or an unexpected sensor id.
  ''' </summary>
  Public Function ReadGleVariants(ByVal reader As IO.BinaryReader, ByVal ini As mellarex.Configuration.IniSettings.Scriber, ByVal manager As Sre.FileManager) As Boolean

    If reader Is Nothing Then
      Throw New ArgumentNullException("reader")
    End If
    If ini Is Nothing Then
      Throw New ArgumentNullException("ini")
    End If
    If manager Is Nothing Then
      Throw New ArgumentNullException("manager")
    End If

    If manager.Header.SreFileVersion6 Then
      Me.StatusMessage = "Averted reading legacy data for a non-legacy file."
      Gopher.LogShowWarning(Me.StatusMessage)
      Return False
    End If

    ' When the protocol does not measure leak flow the whole block is read and discarded, only to
    ' advance the reader.
    Dim readGLeVariantsNotRequired As Boolean = Not manager.Test.Protocol.MeasuresGle

    If readGLeVariantsNotRequired Then

      ' skip the GLE variants
      reader.ReadInt32() ' sensor id
      reader.ReadSingle() ' system resistance
      reader.ReadSingle() ' cutoff frequency
      reader.ReadInt16() ' calibrator reading
      reader.ReadDouble() ' beta
      reader.ReadDouble() ' length
      reader.ReadInt32() ' absolute pressure
      reader.ReadDouble() ' reference temperature
      reader.ReadSingle() ' slope
      reader.ReadSingle() ' intercept
      reader.ReadSingle()
      reader.ReadSingle() ' last average cubic flow reading
      reader.ReadDouble() ' last differential pressure
      reader.ReadDouble() ' last root differential pressure
      reader.ReadDouble() ' average DP
      reader.ReadDouble() ' average root DP
      reader.ReadInt32() ' pipe sampling rate
      reader.ReadInt32() ' pipe location
      reader.ReadInt32() ' pipe ID
      reader.ReadSingle() ' caliper probe resistance
      reader.ReadSingle() ' caliper probe resistance readout
      reader.ReadSingle() ' wake frequency suppression
      reader.ReadChars(20) ' obsolete facility

    Else

      ' set this object variables affected by the test selection.

      ini.SectionName = "GLE"
      ' Legacy chart variants are loaded only when the chart is not already driven by metadata;
      ' the abscissa is then fixed to run from zero to the test duration.
      If Not Gopher.GleChart.UsingMetadata Then
        Gopher.GleChart.ReadLegacyVariants(ini)
        Gopher.GleChart.AbscissaMin = New AutoValueR(0, False)
        Gopher.GleChart.AbscissaMax = New AutoValueR(Me.Duration, False)
      End If

      Dim sensorID As Integer = reader.ReadInt32()
      ' Only a sensor id of 3 is accepted for the legacy leak-flow block; any other id leaves the
      ' rest of the block unread and returns False.
      If sensorID = 3 Then

        reader.ReadSingle() ' obsolete system resistance

        reader.ReadSingle() ' obsolete cutoff frequency

        reader.ReadInt16() ' the reading from the calibrator is no longer used

        reader.ReadDouble() ' obsolete calibration beta
        reader.ReadDouble() ' obsolete calibration length

        reader.ReadInt32() ' obsolete calibration absolute pressure
        reader.ReadDouble() ' obsolete calibration reference temperature
        reader.ReadSingle() ' obsolete slope
        reader.ReadSingle() ' obsolete intercept
        reader.ReadSingle()
        ' Last average cubic flow reading: MMSCF/D
        Me._averageGleFlow = reader.ReadSingle() * UnitsManager.ToProgram(VolumeUnit.MMCF, TimeUnit.Day)
        ' note: this value was set in 1996-04-30 
        Me._epochGleDP = reader.ReadDouble() ' Last differential pressure
        reader.ReadDouble() ' obsolete last root differential pressure
        reader.ReadDouble() ' obsolete average DP
        reader.ReadDouble() ' obsolete average root DP
        reader.ReadInt32() ' obsolete GLE pipe sampling rate
        reader.ReadInt32() ' obsolete GLE pipe location
        reader.ReadInt32() ' obsolete GLE pipe ID
        reader.ReadSingle() ' obsolete caliper probe resistance
        reader.ReadSingle() ' obsolete caliper probe resistance readout
        reader.ReadSingle() ' obsolete wake frequency suppression
        reader.ReadChars(20) ' obsolete facility

      Else

        Me.StatusMessage = "Invalid sensor id of 3 detected when reading legacy GLE data"
        Gopher.LogShowWarning(Me.StatusMessage)
        Return False

      End If

    End If

    Return True

  End Function

#End Region

#Region " SENSORS "

  ''' <summary>
  ''' Every sensor, including the supply sensor, in a fixed order: direct, remote when the program
  ''' uses one, then supply. The default indexer reads this list.
  ''' </summary>
  Private _allSensors As ArrayList
  ''' <summary>
  ''' The pressure sensors the program is set up with. Calibration, sampling rate, epoch duration
  ''' and settings changes go through this list.
  ''' </summary>
  Private _dpSensors As ArrayList

  ''' <summary>
  ''' Accepts the new calibration line.
  ''' </summary>
  Public Sub AcceptCalibrationLine()
    ' Each of the calibration loops below needs AllocateDPSensors to have run, since the list is
    ' read before any sensor is reached.
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).AcceptCalibrationLine()
    Next
  End Sub

  ''' <summary>
  ''' Applies the high calibration voltage to the sensor.
  ''' </summary>
  Public Sub ApplyHighCalibrationVoltage()
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).CalibrationLine.ApplyHighCalibrationOutput()
    Next
  End Sub

  ''' <summary>
  ''' Applies the low calibration voltage to the sensor.
  ''' </summary>
  Public Sub ApplyLowCalibrationVoltage()
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).CalibrationLine.ApplyLowCalibrationOutput()
    Next
  End Sub

  ''' <summary>
  ''' Allocates all sensors--added for generality
  ''' </summary>
  Public Sub AllocateAllSensors()

    ' Rebuilds the list only when it is missing or too short for the current remote-sensor
    ' setting, so repeated metadata reads keep the same sensor objects in the same order.
    If Me._allSensors Is Nothing OrElse (Me._allSensors.Count < 2) OrElse (Me._allSensors.Count < 3) And Gopher.UsingRemoteSensor Then

      Me._allSensors = New ArrayList()

      Me._allSensors.Add(Me.DirectMountSensor)
      If Gopher.UsingRemoteSensor Then
        Me._allSensors.Add(Me.RemoteMountSensor)
      End If
      Me._allSensors.Add(Me.SupplySensor)

    End If

  End Sub
  ''' <summary>
  ''' Allocate the sensors--added for generality
  ''' </summary>
  Public Sub AllocateDPSensors()

    ' Always rebuilt, so a change to the remote-sensor setting takes effect on the next
    ' ReadSettings.
    Me._dpSensors = New ArrayList()
    ' adding sensors in the desired order.
    ' if adding a sensor, it is sensor ID that determines bookkeeping order
    Me._dpSensors.Add(Me.DirectMountSensor)
    If Gopher.UsingRemoteSensor Then
      Me._dpSensors.Add(Me.RemoteMountSensor)
    End If
    ' etc, as new sensors are added here.

  End Sub

  ''' <summary>
  ''' The pressure sensors that take part in the current test, chosen from the protocol or a count.
  ''' Epoch preparation and VariantsChanged use this list, which may differ from the DP sensor list.
  ''' </summary>
  Private _dpTestSensors As ArrayList

  ''' <summary>
  ''' Allocate the sensors based on the protocol--added for generality
  ''' </summary>
  Public Sub AllocateDPTestSensors(ByVal protocol As Sre.Protocol)
    ' The remote-mount sensor joins the test only when the protocol measures leak flow.
    If protocol Is Nothing Then
      Throw New ArgumentNullException("protocol")
    End If

    Me._dpTestSensors = New ArrayList()
    ' adding sensors in the desired order.
    ' if adding a sensor, it is sensor ID that determines bookkeeping order
    Me._dpTestSensors.Add(Me.DirectMountSensor)
    If protocol.MeasuresGle Then
      Me._dpTestSensors.Add(Me.RemoteMountSensor)
    End If
    ' etc, as new sensors are added here.

  End Sub

  ''' <summary>
  ''' Allocate the sensors--added for generality
  ''' </summary>
  Public Sub AllocateDPTestSensors(ByVal count As Integer)
    ' A count of 1 uses only the direct-mount sensor; any count above 1 adds the remote-mount
    ' sensor, and further sensors are not added.
    If count <= 0 Then
      Throw New ArgumentOutOfRangeException("count", count, "Sensor count must exceed zero.")
    End If

    Me._dpTestSensors = New ArrayList()
    ' adding sensors in the desired order.
    ' if adding a sensor, it is sensor ID that determines bookkeeping order
    Me._dpTestSensors.Add(Me.DirectMountSensor)
    If count > 1 Then
      Me._dpTestSensors.Add(Me.RemoteMountSensor)
    End If
    ' etc, as new sensors are added here.

  End Sub

  ''' <summary>
  ''' Default indexer over the all-sensors list, so Me(i) is the i-th sensor in allocation order.
  ''' </summary>
  Default Friend ReadOnly Property AnySensor(ByVal index As Integer) As Sensor
    Get
      If Me._allSensors Is Nothing Then
        Throw New ArgumentException("Sensors not specified.")
      Else
        Return CType(Me._allSensors(index), Sensor)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Logical AND over every DP sensor's calibration status; an empty list gives True.
  ''' </summary>
  Public ReadOnly Property Calibrated() As Boolean
    Get
      Dim value As Boolean = True
      Dim index As Integer
      For index = 0 To Me._dpSensors.Count - 1
        value = value AndAlso Me.DPSensor(index).CalibrationLine.Calibrated
      Next

      Return value
    End Get
  End Property

  Private Const desiredFrequencyResolution As Double = 0.1
  ''' <summary>
  ''' Used with the desired 0.1 Hz resolution: 10.5 / 0.1 gives the 105 second desired duration, and
  ''' 10.5 / duration gives the resolution a shorter test achieves.
  ''' </summary>
  Private Const segmentsToAverage As Double = 10.5

  ''' <summary>
  ''' Clear the GleCalibration status.
  ''' </summary>
  ''' <remarks></remarks>
  ''' <history>    4/15/03	Created</history>
  Public Sub ClearCalibrationStatus()

    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).CalibrationLine.ClearCalibrationLineStatus()
    Next

  End Sub

  ''' <summary>
  ''' Final averages come from each sensor. The leak flow is the orifice coefficient times the
  ''' square root of the meter pressure times the mean root differential pressure, averaged over the
  ''' epoch count the direct sensor reports.
  ''' </summary>
  Public Sub ComputeFinalAverages()

    Me.DirectMountSensor.ComputeFinalAverages()

    If Me._protocol.MeasuresGle Then

      Me.RemoteMountSensor.ComputeFinalAverages()

      ' average the flow rate
      Me._averageGleFlow = Gopher.Meter.OrificeCoefficient * Math.Sqrt(Gopher.Meter.Pressure) * (Me._cumulativeRootGleDP / Me.CurrentEpochNumber)

    End If

  End Sub

  ''' <summary>
  ''' The epoch counters and sample counts below come from the direct-mount sensor, which is always
  ''' part of the test.
  ''' </summary>
  Public ReadOnly Property CurrentEpochNumber() As Integer
    Get
      Return Me._directMountSensor.CurrentEpochNumber
    End Get
  End Property

  Public ReadOnly Property CurrentSreSegmentIndex() As Integer
    Get
      Return Me._directMountSensor.CurrentSreSegmentIndex
    End Get
  End Property

  Private ReadOnly Property DPSensor(ByVal index As Integer) As DPSensor
    Get
      If Me._dpSensors Is Nothing Then
        Throw New ArgumentException("Sensors not specified.")
      Else
        Return CType(Me._dpSensors(index), DPSensor)
      End If
    End Get
  End Property

  Private ReadOnly Property DPTestSensor(ByVal index As Integer) As DPSensor
    Get
      If Me._dpTestSensors Is Nothing Then
        Throw New ArgumentException("Transmitters not specified.")
      Else
        Return CType(Me._dpTestSensors(index), DPSensor)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets the number of epochs.
  ''' </summary>
  Public ReadOnly Property EpochCount() As Integer
    Get
      Return Me._directMountSensor.EpochCount
    End Get
  End Property

  ''' <summary>
  ''' Reads from the direct-mount sensor but writes to every DP sensor, so all sensors split the
  ''' test into the same epochs.
  ''' </summary>
  Public Property EpochDuration() As Single
    Get
      Return Me._directMountSensor.EpochDuration
    End Get
    Set(ByVal Value As Single)
      Dim index As Integer
      For index = 0 To Me._dpSensors.Count - 1
        Me.DPSensor(index).EpochDuration = value
      Next
    End Set
  End Property

  Public ReadOnly Property EpochSampleCount() As Integer
    Get
      Return Me._directMountSensor.EpochSampleCount
    End Get
  End Property

  ''' <summary>
  ''' True only when every DP sensor's calibration line is valid; the same AND pattern is used for
  ''' whether the lines were set.
  ''' </summary>
  Public ReadOnly Property HasValidCalibrationLine() As Boolean
    Get
      Dim value As Boolean = True
      Dim index As Integer
      For index = 0 To Me._dpSensors.Count - 1
        value = value AndAlso Me.DPSensor(index).CalibrationLine.HasValidCalibrationLine
      Next
      Return value
    End Get
  End Property

  Public ReadOnly Property WereCalibrationLinesSet() As Boolean
    Get
      Dim value As Boolean = True
      Dim index As Integer
      For index = 0 To Me._dpSensors.Count - 1
        value = value AndAlso Me.DPSensor(index).CalibrationLine.LineSet
      Next
      Return value
    End Get
  End Property

  ''' <summary>
  ''' The remote sensor's data counts only when the protocol measures leak flow; otherwise the
  ''' direct sensor alone decides.
  ''' </summary>
  Public ReadOnly Property HasViableAnnualData() As Boolean
    Get
      Dim value As Boolean = Me._directMountSensor.HasViableAnnualData
      If Me._protocol.MeasuresGle Then
        value = value AndAlso Me._remoteMountSensor.HasViableAnnualData
      End If
      Return value
    End Get
  End Property

  Public ReadOnly Property HasViableEpochData() As Boolean
    Get
      Dim value As Boolean = Me._directMountSensor.HasViableEpochData
      If Me._protocol.MeasuresGle Then
        value = value AndAlso Me._remoteMountSensor.HasViableEpochData
      End If
      Return value
    End Get
  End Property

  ''' <summary>
  ''' True only when every DP sensor reports it is near its insertion point; NearOrigin below does
  ''' the same for the origin point.
  ''' </summary>
  Public Function NearInsertion() As Boolean
    Dim value As Boolean = True
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      value = value AndAlso Me.DPSensor(index).NearInsertion
    Next
    Return value
  End Function

  Public Function NearOrigin() As Boolean
    Dim value As Boolean = True
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      value = value AndAlso Me.DPSensor(index).NearOrigin
    Next
    Return value
  End Function

  ''' <summary>
  ''' Drives each calibration output to the X value of its conversion line's insertion point; the
  ''' low version uses the origin point.
  ''' </summary>
  Public Sub MakeHighCalibrationVoltage()
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).CalibrationLine.MakeOutput(Me.DPSensor(index).CalibrationLine.ConversionLine.Insertion.X)
    Next
  End Sub

  Public Sub MakeLowCalibrationVoltage()
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).CalibrationLine.MakeOutput(Me.DPSensor(index).CalibrationLine.ConversionLine.Origin.X)
    Next
  End Sub

  ''' <summary>
  ''' Reprocesses a stored test: resets accumulators, starts at the voltages section from the file
  ''' map, then for epochs 1 through EpochCount reads one record and processes it. Final averages
  ''' are always computed here, because ProcessEpoch computes them only while measuring.
  ''' </summary>
  Public Sub ProcessDataFromDisk(ByVal useResonanceFilter As Boolean)

    ' Needs the test sensor list to exist, which PrepareForNewTest or AllocateDPTestSensors
    ' provides.
    Me.PrepareForProcessingDiskData()

    ' file manager constructor set file location to voltages.

    Me._nextVoltagesFileLocation = Gopher.SreFileManager.Header.FileLocation(FileMapLocation.Voltages)

    Dim ep As Integer
    Dim j As Integer
    For ep = 1 To Me.EpochCount

      ' read voltages
      Me.readSensorsVoltages(Gopher.SreFileManager)

      Me.ProcessEpoch(ep, useResonanceFilter)

      ' Pumps window messages between epochs so the interface stays responsive during a long
      ' reprocessing run.
      For j = 1 To Test.defaultSreSegments
        Application.DoEvents()
      Next

    Next ep

    ' this test is not accepted if valid epochs were not collected.

    If Not Me.HasViableEpochData Then

      Me.StatusMessage = "Insufficient or negative data was collected!"
      Gopher.LogShowWarning(Me.StatusMessage)
      Me.StatusMessage = "Summary data was not generated because insufficient or negative data was collected."
      Gopher.LogInfoWarning(Me.StatusMessage)

    End If
    ' ok to run even if no data.
    Me.ComputeFinalAverages()

  End Sub

  ''' <summary>
  ''' Zeroes the running root-DP sum so leak flow from an earlier run does not carry over, then lets
  ''' each test sensor reset for the protocol.
  ''' </summary>
  Public Sub PrepareForProcessingDiskData()

    Me._cumulativeRootGleDP = 0

    Dim scrIndex As Integer
    For scrIndex = 0 To Me._dpTestSensors.Count - 1
      Me.DPTestSensor(scrIndex).InitializeForDataProcessing(Me.Protocol)
    Next

  End Sub

  ''' <summary>
  ''' Running sum of per-epoch root leak DP, divided by the epoch number in ComputeFinalAverages.
  ''' </summary>
  Private _cumulativeRootGleDP As Double
  ''' <summary>
  ''' Set when the title, details or results change so the caller knows the test record must be
  ''' saved.
  ''' </summary>
  Private _variantsChanged As Boolean

  ''' <summary>
  ''' Guards against reentry, which can occur because the message pumping below lets events call
  ''' back into this method.
  ''' </summary>
  Private inProcessEpoch As Boolean

  ''' <summary>
  ''' ProcessEpoch processes an epoch sample collected.
  ''' </summary>
  Public Sub ProcessEpoch(ByVal epochNumber As Integer, ByVal useResonanceFilter As Boolean)

    If Me.inProcessEpoch Then
      Me.StatusMessage = "Reentry attempted in ProcessEpoch."
      Gopher.LogShowWarning(Me.StatusMessage)
      Return
    End If

    Me.inProcessEpoch = True
    Try

      ' The resonance filter applies only to the direct sensor and only when the protocol measures
      ' SRE; the remote sensor never uses it.
      Me.DirectMountSensor.ProcessEpoch(epochNumber, useResonanceFilter AndAlso Me.Protocol.MeasuresSre)

      If Me._protocol.MeasuresGle Then

        Me.RemoteMountSensor.ProcessEpoch(epochNumber, False)

        ' find the DP
        Me._epochGleDP = Me._remoteMountSensor.EpochDP - Me._directMountSensor.EpochDP
        Me._epochGleRootDP = Me._remoteMountSensor.EpochRootDP - Me._directMountSensor.EpochRootDP
        Me._cumulativeRootGleDP += Me._epochGleRootDP
        ' The array is sized to EpochCount in PrepareForNewTest, so epoch numbers 1 through
        ' EpochCount map to indices 0 through EpochCount - 1.
        Me._epochGleAverages(Me.CurrentEpochNumber - 1) = Me._epochGleDP

      End If

      ' Append Test data as needed
      If Gopher.Test.InMeasuringState Then
        ' Voltages are written only during a live measurement, after processing, so the saved file
        ' can be replayed by ProcessDataFromDisk.
        Me.appendSensorsVoltages(Gopher.SreFileManager)
      End If

      ' process if all epochs collected
      If Me.InMeasuringState AndAlso (Me.CurrentEpochNumber >= Me.EpochCount) Then

        RaiseEvent EpochDone(Me, New EventArgs)

        Dim j As Integer
        For j = 1 To Test.defaultSreSegments
          Application.DoEvents()
        Next

        Me.ComputeFinalAverages()

        ' Epoch data need to be saved. Sets Flag and does the file save for nondaq
        Me._variantsChanged = True

        ' Notify waiting parties that the test is done.
        If Me.InMeasuringState Then
          RaiseEvent TestDone(Me, New EventArgs)
        End If
      Else

        RaiseEvent EpochDone(Me, New EventArgs)

      End If

    Catch

      Throw

    Finally

      ' Always cleared, even when processing throws, so the next epoch is not refused.
      Me.inProcessEpoch = False

    End Try

  End Sub

  ''' <summary>
  ''' Restore and Store go to every DP sensor so the sensors' calibrations stay in step.
  ''' </summary>
  Public Sub RestoreSensorsCalibration()
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).RestoreCalibration()
    Next
  End Sub

  ''' <summary>
  ''' Reads the rate from the direct-mount sensor but sets it on every DP sensor.
  ''' </summary>
  Public Property SamplingRate() As Single
    Get
      Return Me.DirectMountSensor.SamplingRate
    End Get
    Set(ByVal value As Single)
      Dim index As Integer
      For index = 0 To Me._dpSensors.Count - 1
        Me.DPSensor(index).SamplingRate = value
      Next
    End Set
  End Property

  Public Sub StoreSensorsCalibration()
    Dim index As Integer
    For index = 0 To Me._dpSensors.Count - 1
      Me.DPSensor(index).StoreCalibration()
    Next
  End Sub

#End Region

#Region " TEST ANALYSES "

  ''' <summary>
  ''' Not using; however save for future.
  ''' </summary>
  Public ReadOnly Property TestDurationWarning() As String
    Get
      ' Warns only for SRE tests shorter than the desired duration. For example, 60 seconds gives
      ' 10.5 / 60 = 0.175 Hz against the 105 seconds needed for 0.1 Hz.
      If Me._protocol.MeasuresSre AndAlso (Me._duration < Me.DesiredTestDuration) Then
        Dim frequencyResolution As Single = Convert.ToSingle(segmentsToAverage / Me._duration)
        Dim format As String = "Warning! The {0:0} seconds duration selected for this test allows estimating the pulsation frequency to {1:#0.0#} Hz accuracy.  LORNERIO recommends 0.1 Hz, which requires {2} seconds long test.  Select CANCEL to exit and select a new test duration from the Test Settings Tab or OK to proceed with the current test duration."
        Return String.Format(Gopher.CultureInfo, format, Me._duration, frequencyResolution, Me.DesiredTestDuration)
      Else
        Return String.Empty
      End If
    End Get
  End Property

  ''' <summary>Initializes the test before a new test.</summary>
  Public Sub PrepareForNewTest()
    ' Chooses the test sensors from the protocol, lets each prepare, and for leak-flow tests
    ' resets the running sum and sizes the per-epoch array to EpochCount, which must already be
    ' final.
    Me.AllocateDPTestSensors(Me.Protocol)
    Dim scrIndex As Integer
    For scrIndex = 0 To Me._dpTestSensors.Count - 1
      Me.DPTestSensor(scrIndex).PrepareForNewTest(Me.Protocol)
    Next
    If Me._protocol.MeasuresGle Then
      Me._cumulativeRootGleDP = New Double
      Me._epochGleAverages = New Double(Me.EpochCount - 1) {}
    End If
  End Sub
#End Region

#Region " SHARED MEMBERS "

  Public ReadOnly Property AnnualGleCostCaption() As String
    Get
      ' Annual cost is the gas price in program units times the average flow converted to an
      ' annual volume. The format shows positive values as "$1,234" and negative values in angle
      ' brackets, such as "<$50>".
      Return (Convert.ToDouble(UnitsManager.GasPriceInProgramUnits) * UnitsManager.ToAnnualFlow(Me.AverageGleFlow)).ToString(annualCostFormat, Gopher.CultureInfo)
    End Get
  End Property

  Private Const annualCostFormat As String = "$#,##0;<$#,##0>"

  Public ReadOnly Property AnnualGleFlowCaption() As String
    Get
      ' convert to the user unit
      Return (Me._averageGleFlow * UnitsManager.ToUser(Gopher.Units.UserVolumeUnits, TimeUnit.Year)).ToString(annualFlowFormat, Gopher.CultureInfo)
    End Get
  End Property

  Private Const annualFlowFormat As String = "0.000;<0.000>"

  ''' <summary>
  ''' Ratio of leak flow to the direct sensor's average flow; PercentGleCaption shows it with the
  ''' percent format, which multiplies by 100, so 0.0123 reads 1.230%.
  ''' </summary>
  Public ReadOnly Property AverageGle() As Double
    Get
      ' to compute the average GLE need to use the average flow and not the 
      Return Me._averageGleFlow / Me._directMountSensor.AverageFlow
    End Get
  End Property

  ''' <summary>
  ''' Starts empty so callers of EpochGleAverages get an empty array, not Nothing, before a
  ''' leak-flow test is prepared.
  ''' </summary>
  Private _epochGleAverages As Double() = New Double() {}

  ''' <summary>
  ''' Returns the live array rather than a copy, so later epochs overwrite values the caller already
  ''' holds.
  ''' </summary>
  Public Function EpochGleAverages() As Double()
    Return Me._epochGleAverages
  End Function

  Public ReadOnly Property AverageGleDP() As Double
    Get
      ' Averaged leak DP uses the same remote-minus-direct sign as the per-epoch value.
      Return Me._remoteMountSensor.AveragedDP - Me._directMountSensor.AveragedDP
    End Get
  End Property

  Public ReadOnly Property AverageGleDPCaption() As String
    Get
      Return Me.AverageGleDP.ToString(gleDPFormat, Gopher.CultureInfo)
    End Get
  End Property

  ''' <summary>
  ''' The leading space in the positive section lines positive values up with negative values, which
  ''' carry a minus sign.
  ''' </summary>
  Private Const gleDPFormat As String = " 0.000;-0.000"
  Private _averageGleFlow As Double
  Public ReadOnly Property AverageGleFlow() As Double
    Get
      Return Me._averageGleFlow
    End Get
  End Property

  Public ReadOnly Property AverageGleFlowCaption() As String
    Get
      Return Gopher.Units.ToUserFlow(Me._averageGleFlow).ToString(gleFlowFormat, Gopher.CultureInfo)
    End Get
  End Property
  Private Const gleFlowFormat As String = "0.000"
  Private _calibrationSpan As Span
  Public Property CalibrationSpan() As Span
    Get
      Return Me._calibrationSpan
    End Get
    Set(ByVal Value As Span)
      Me._calibrationSpan = Value
    End Set
  End Property
  Private _details As String = String.Empty

  Public Property Details() As String
    Get
      Return Me._details
    End Get
    Set(ByVal Value As String)
      ' Empty or missing details are refused with a warning and the old value kept; an equal value
      ' changes nothing and does not mark the test for saving.
      If Value Is Nothing OrElse Value.Length = 0 Then
        Me.StatusMessage = "Setting details to empty was averted - check test details."
        Gopher.LogShowWarning(Me.StatusMessage)
      Else
        If Not Me._details.Equals(Value) Then
          Me._details = Value
          ' Epoch data need to be saved. Sets Flag and does the file save for nondaq
          Me._variantsChanged = True
        End If
      End If
    End Set
  End Property

  Private _directMountSensor As DPSensor

  Public ReadOnly Property DirectMountSensor() As DPSensor
    Get
      ' return the instance of the transmitter that is used for direct insertion probe.
      Return Me._directMountSensor
    End Get
  End Property

  ''' <summary>
  ''' The default of 105 seconds matches DesiredTestDuration, 10.5 / 0.1.
  ''' </summary>
  Private _duration As Single = 105

  Public Property Duration() As Single
    Get
      Return Me._duration
    End Get
    Set(ByVal Value As Single)
      ' Values below 1 second are refused with a warning. Changes within 0.1 second are ignored:
      ' from 105, a value of 105.05 leaves the duration and the settings flag unchanged, while 106
      ' updates both.
      Dim minimumSreTestDuration As Single = 1
      Dim resolutionDuration As Single = 0.1
      If value < minimumSreTestDuration Then
        Me.StatusMessage = "Test duration of {0} is out of range -- must be at least {1}."
        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value, minimumSreTestDuration)
        ' show the error to the user
        Gopher.LogShowWarning(Me.StatusMessage)
      Else
        If (Math.Abs(Me._duration - value) > resolutionDuration) Then
          Me._duration = value
          ' indicate a change in the metadata
          Me._settingsChanged = True
        End If
      End If
    End Set
  End Property

  Private _epochGleDP As Double
  Public ReadOnly Property EpochGleDP() As Double
    Get
      Return Me._epochGleDP
    End Get
  End Property

  Public ReadOnly Property EpochGleDPCaption() As String
    Get
      Return Me.EpochGleDP.ToString(gleDPFormat, Gopher.CultureInfo)
    End Get
  End Property

  Private _epochGleRootDP As Double
  Public ReadOnly Property EpochGleRootDP() As Double
    Get
      Return Me._epochGleRootDP
    End Get
  End Property

  Private Const percentGleCaptionFormat As String = "0.000%"

  Public ReadOnly Property PercentGleCaption() As String
    Get
      Return Me.AverageGle.ToString(percentGleCaptionFormat, Gopher.CultureInfo)
    End Get
  End Property

  Private _protocol As Sre.Protocol

  Public ReadOnly Property Protocol() As Sre.Protocol
    Get
      ' return the test protocol.
      Return Me._protocol
    End Get
  End Property

  Private _remoteMountSensor As DPSensor

  Public ReadOnly Property RemoteMountSensor() As DPSensor
    Get
      ' return the instance of the transmitter that is used for the remote mount.
      Return Me._remoteMountSensor
    End Get
  End Property

  Private _startTime As Date

  Public Property StartTime() As Date
    Get
      Return Me._startTime
    End Get
    Set(ByVal Value As Date)
      ' need to verify that the value does not exceed some date.
      Me._startTime = value
    End Set
  End Property

  Private _supplySensor As Sre.VoltageSensor
  Public ReadOnly Property SupplySensor() As VoltageSensor
    Get
      ' return the instance of the supply voltage sensor.
      Return Me._supplySensor
    End Get
  End Property

  Private _title As String = String.Empty

  Public Property Title() As String
    Get
      Return Me._title
    End Get
    Set(ByVal Value As String)
      ' Same rules as Details: empty is refused with a warning, an equal value is ignored, and a
      ' real change marks the test for saving.
      If Value Is Nothing OrElse Value.Length = 0 Then
        Me.StatusMessage = "Setting title to empty was averted - check test title."
        Gopher.LogShowWarning(Me.StatusMessage)
      Else
        If Not Me._title.Equals(Value) Then
          Me._title = value
          ' Epoch data need to be saved. Sets Flag and does the file save for nondaq
          Me._variantsChanged = True
        End If
      End If
    End Set
  End Property

  Private _uniqueId As Long
  Public Property UniqueId() As Long
    Get
      Return Me._uniqueId
    End Get
    Set(ByVal Value As Long)
      ' Zero and negative ids are refused with a warning and the old id kept.
      If value <= 0 Then
        Me.StatusMessage = "Test Unique ID must be positive."
        me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value)
        Gopher.LogShowWarning(Me.StatusMessage)
      Else
        ' A changed id does not set the variants flag, so it does not by itself mark the test for
        ' saving.
        If Me._uniqueId <> value Then
          Me._uniqueId = value
          ' there is no need to change variants.
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property VariantsChanged() As Boolean
    Get
      ' Includes the remote sensor only when the test sensor list holds more than one sensor, so
      ' PrepareForNewTest or AllocateDPTestSensors must have run first.
      Dim value As Boolean = Me._variantsChanged OrElse Me.DirectMountSensor.VariantsChanged
      If Me._dpTestSensors.Count > 1 Then
        value = value OrElse Me.RemoteMountSensor.VariantsChanged
      End If
      Return value
    End Get
  End Property

#End Region

#Region " SHARED METHODS "

  ''' <summary>
  ''' returns the minimal desired break-in duration based on frequency resolution requirements.
  ''' </summary>
  Public Shared ReadOnly Property DesiredTestDuration() As Single
    Get
      ' using the following equation 
      '   Wanted_Frequency_Resolution = 5 / Revised_Duration
      '   which comes from 
      '        Sampling_Rate * Revised_Duration = Sub_Samples_Per_Segment
      '    and 
      '        Frequency_Resolution * Sampling_Rate = Samples_Per_Segment 
      ' return the resulting desired duration
      Return CSng(segmentsToAverage / desiredFrequencyResolution)
    End Get
  End Property

  ''' <summary>
  ''' Sets the tests abort state.
  ''' </summary>
  Public Sub Abort(ByVal nextState As State, ByVal nextSubstate As State)

    If nextState Is Nothing Then
      Throw New ArgumentNullException("nextState")
    End If
    If nextSubstate Is Nothing Then
      Throw New ArgumentNullException("nextSubstate")
    End If

    ' Both aborts run before either new state is entered, so no new state is active while an old
    ' one is still ending.
    Me._currentState.DoAbort()
    Me._currentSubState.DoAbort()
    Me._currentState = nextState
    Me._currentState.DoEnter()
    Me._currentSubState = nextSubstate
    Me._currentSubState.DoEnter()

  End Sub

#End Region

#Region " TEST STATES "

  Private _currentState As State

  ''' <summary>
  ''' Sets or gets the state of the test.
  ''' </summary>
  Public Property CurrentState() As State
    Get
      Return Me._currentState
    End Get
    Set(ByVal Value As State)
      If Value Is Nothing Then
        Throw New System.ArgumentNullException("Value")
      Else
        ' On the first assignment there is no old state to exit, so the new state is only entered.
        If Me._currentState Is Nothing Then
          Me._currentState = Value
          Me._currentState.DoEnter()
        Else
          If Not Me._currentState.Equals(Value) Then
            Me._currentState.DoExit(Value)
            Me._currentState = Value
            Me._currentState.DoEnter()
          End If
        End If
      End If
    End Set
  End Property

  Private _calibratingState As State
  Public ReadOnly Property CalibratingState() As State
    Get
      Return Me._calibratingState
    End Get
  End Property

  Private _measureState As State
  Public ReadOnly Property MeasureState() As State
    Get
      Return Me._measureState
    End Get
  End Property

  Private _measuringState As State
  Public ReadOnly Property MeasuringState() As State
    Get
      Return Me._measuringState
    End Get
  End Property

  Private _noneState As State
  Public ReadOnly Property NoneState() As State
    Get
      Return Me._noneState
    End Get
  End Property

  Private _readyState As State
  Public ReadOnly Property ReadyState() As State
    Get
      Return Me._readyState
    End Get
  End Property

  Private _retrieveState As State
  Public ReadOnly Property RetrieveState() As State
    Get
      Return Me._retrieveState
    End Get
  End Property

  ' SUBSTATES: These should be entered in the menu events.----------

  Private _currentSubState As State

  ''' <summary>
  ''' Follows the same exit-then-enter rules as CurrentState, applied to the substate.
  ''' </summary>
  Public Property CurrentSubState() As State
    Get
      Return Me._currentSubState
    End Get
    Set(ByVal Value As State)
      If Value Is Nothing Then
        Throw New System.ArgumentNullException("Value")
      Else
        If Me._currentSubState Is Nothing Then
          Me._currentSubState = Value
          Me._currentSubState.DoEnter()
        Else
          If Not Me._currentSubState.Equals(Value) Then
            Me._currentSubState.DoExit(Value)
            Me._currentSubState = Value
            Me._currentSubState.DoEnter()
          End If
        End If
      End If
      Me._currentSubState = Value
    End Set
  End Property

  Private _collectingSubstate As State
  Public ReadOnly Property CollectingSubstate() As State
    Get
      Return Me._collectingSubstate
    End Get
  End Property

  Private _computingSubstate As State
  Public ReadOnly Property ComputingSubstate() As State
    Get
      Return Me._computingSubstate
    End Get
  End Property

  Private _idlingSubstate As State
  Public ReadOnly Property IdlingSubstate() As State
    Get
      Return Me._idlingSubstate
    End Get
  End Property

  Private _noneSubstate As State
  Public ReadOnly Property NoneSubstate() As State
    Get
      Return Me._noneSubstate
    End Get
  End Property

  Private _printingSubstate As State
  Public ReadOnly Property PrintingSubstate() As State
    Get
      Return Me._printingSubstate
    End Get
  End Property

  Private _preparingSubstate As State
  Public ReadOnly Property PreparingSubstate() As State
    Get
      Return Me._preparingSubstate
    End Get
  End Property

  Private _reportingSubstate As State
  Public ReadOnly Property ReportingSubstate() As State
    Get
      Return Me._reportingSubstate
    End Get
  End Property

  Private _reviewingSubstate As State
  Public ReadOnly Property ReviewingSubstate() As State
    Get
      Return Me._reviewingSubstate
    End Get
  End Property

  Private _retrievingSubstate As State
  Public ReadOnly Property RetrievingSubstate() As State
    Get
      Return Me._retrievingSubstate
    End Get
  End Property

#End Region

#Region " TEST STATE READERS "

  ''' <summary>
  ''' These readers compare with the stored state objects, so they report correctly only for states
  ''' taken from this test's own properties.
  ''' </summary>
  Public ReadOnly Property InCalibratingState() As Boolean
    Get
      Return Me._currentState.Equals(Me._calibratingState)
    End Get
  End Property

  Public ReadOnly Property InMeasureState() As Boolean
    Get
      Return Me._currentState.Equals(Me._measureState)
    End Get
  End Property

  Public ReadOnly Property InMeasuringState() As Boolean
    Get
      Return Me._currentState.Equals(Me._measuringState)
    End Get
  End Property

  Public ReadOnly Property InNoneState() As Boolean
    Get
      Return Me._currentState.Equals(Me._noneState)
    End Get
  End Property

  Public ReadOnly Property InPreparingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._preparingSubstate)
    End Get
  End Property

  Public ReadOnly Property InPrintingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._printingSubstate)
    End Get
  End Property

  Public ReadOnly Property InReadyState() As Boolean
    Get
      Return Me._currentState.Equals(Me._readyState)
    End Get
  End Property

  Public ReadOnly Property InReportingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._reportingSubstate)
    End Get
  End Property

  Public ReadOnly Property InRetrieveState() As Boolean
    Get
      Return Me._currentState.Equals(Me._retrieveState)
    End Get
  End Property

  ' SUBSTATES

  Public ReadOnly Property InCollectingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._collectingSubstate)
    End Get
  End Property

  Public ReadOnly Property InComputingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._computingSubstate)
    End Get
  End Property

  Public ReadOnly Property InIdlingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._idlingSubstate)
    End Get
  End Property

  Public ReadOnly Property InReviewingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._reviewingSubstate)
    End Get
  End Property

  Public ReadOnly Property InRetrievingSubstate() As Boolean
    Get
      Return Me._currentSubState.Equals(Me._retrievingSubstate)
    End Get
  End Property

#End Region

End Class
