Imports mellarex.Support.TextBuilder
Imports mellarex.Eqipment.DaqDsp
Imports mellarex.Configuration
Imports mellarex.Dsp

''' <summary>
''' Sensor for a monitored supply voltage, with both output and measurand in volts and a
''' VoltageCalibrationLine relating the two.
''' </summary>
Public Class VoltageSensor
    Inherits Sre.Sensor

    Public Sub New(ByVal instanceName As String)

        MyBase.New(instanceName)
        ' The calibration line is created here, before any settings are read, so the typed
        ' CalibrationLine property always has a voltage line to cast.
        MyBase.CalibrationLine = New VoltageCalibrationLine(Me)
        Me.OutputName = "Monitored Voltage"
        Me.OutputUnits = "Volts"
        Me.MeasurandName = "Supply Voltage"
        Me.MeasurandUnits = "Volts"

    End Sub

    ''' <summary>
    ''' Standard dispose pattern: the flag stops repeated work, and the Finally block always
    ''' runs the base Dispose.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not Me.disposed Then
                If disposing Then
                    GC.SuppressFinalize(Me)
                End If
                ' Indicate that the instance has been disposed.
                Me.disposed = True
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private disposed As Boolean

#Region " SCRIBERS "

    Private Const defaultDuration As Single = 1
    ''' <summary>
    ''' This upper bound is applied when settings are read, and it is far below the 50000 that
    ''' the SamplingRate setter accepts.
    ''' </summary>
    Private Const maximumSamplingRate As Single = 60
    Private Const emptyPositiveValue As Integer = -1

    Public Overrides Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' The base read runs first so the stored sampling rate can be checked against the
        ' limit below.
        MyBase.ReadSettings(iniScriber)

        If MyBase.SamplingRate > VoltageSensor.maximumSamplingRate Then
            ' Assigning through MyBase calls the base property directly and skips this class's
            ' range check, so a stored rate of 200 becomes 60.
            MyBase.SamplingRate = VoltageSensor.maximumSamplingRate
        End If

        ' The calibration values are read after the base settings, from the same scriber.
        Me.CalibrationLine.ReadSettings(iniScriber)

        ' These two values are set to fixed values on every read, whatever the file holds.
        Me.EpochDuration = VoltageSensor.defaultDuration
        Me.NegativeMeasurandTimeSpan = TimeSpan.MinValue

        ' Writes the clamped and fixed values back so the stored settings match the sensor
        ' state.
        Me.WriteSettings(iniScriber)

    End Sub

    Public Overrides Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        MyBase.WriteSettings(iniScriber)
        ' The calibration values are written after the base sensor values, in the same order
        ' they are read.
        Me.CalibrationLine.WriteSettings(iniScriber)

    End Sub

#End Region

#Region " MEMBERS "

    Public Overrides Property SamplingRate() As Single
        Get
            Return MyBase.SamplingRate
        End Get
        Set(ByVal Value As Single)

            Dim LowestSamplingRate As Integer = 1
            Dim highestSamplingRate As Integer = 50000
            ' Accepts 1 through 50000 inclusive; a value outside this range is logged as a
            ' warning and the current rate is kept.
            If Value < LowestSamplingRate OrElse Value > highestSamplingRate Then
                Me.StatusMessage = "Sampling rate of {0} is out of range [{1},{2}]."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, Value, LowestSamplingRate, highestSamplingRate)
                Gopher.LogShowWarning(Me.StatusMessage)
                Exit Property
            End If
            ' The base setter is called only on a real change, never for an equal value.
            If Not Me.SamplingRate.Equals(Value) Then
                MyBase.SamplingRate = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns the measurand just saved.
    ''' </summary>
    ''' <remarks>Required for engaging the calibration line so that only the measurand or the output can be set</remarks>
    Public Property SavedMeasurand() As Single
        Get
            Return _savedMeasurand
        End Get
        Set(ByVal Value As Single)
            _savedMeasurand = Value
        End Set
    End Property
    Private _savedMeasurand As Single

    ''' <summary>
    ''' Returns the output just Saved.
    ''' </summary>
    ''' <remarks>Required for engaging the calibration line so that only the measurand or the output can be set</remarks>
    Public ReadOnly Property SavedOutput() As Single
        Get
            Return Me._savedOutput
        End Get
    End Property
    Private _savedOutput As Single

    ''' <summary>Wraps the base object calibration line.</summary>
    Public Overloads ReadOnly Property CalibrationLine() As VoltageCalibrationLine
        Get
            ' Casts the base line to its voltage type; CType throws InvalidCastException if
            ' the base line has been replaced with another type.
            Return CType(MyBase.CalibrationLine, VoltageCalibrationLine)
        End Get
    End Property

    ''' <summary>
    ''' Shows two fixed decimals, so 3.3 appears as "3.30".
    ''' </summary>
    Private Const outputCaptionFormat As String = "0.00"
    ''' <summary>
    ''' The V is copied literally, so 12.34 appears as "12.3V" and 0.5 as "0.5V".
    ''' </summary>
    Private Const measurandCaptionFormat As String = "#0.0V"

    Public Overloads ReadOnly Property ConversionLineMeasurandInsertion() As String
        Get
            ' Each caption property passes one of the two formats above to the base overload
            ' of the same name.
            Return Me.ConversionLineMeasurandInsertion(measurandCaptionFormat)
        End Get
    End Property

    Public Overloads ReadOnly Property ConversionLineMeasurandOrigin() As String
        Get
            Return Me.ConversionLineMeasurandOrigin(measurandCaptionFormat)
        End Get
    End Property

    Public Overloads ReadOnly Property ConversionLineOutputInsertion() As String
        Get
            Return Me.ConversionLineOutputInsertion(outputCaptionFormat)
        End Get
    End Property

    Public Overloads ReadOnly Property ConversionLineOutputOrigin() As String
        Get
            Return Me.ConversionLineOutputOrigin(outputCaptionFormat)
        End Get
    End Property

    Public Overloads ReadOnly Property CurrentMeasurandCaption() As String
        Get
            Return Me.CurrentMeasurandCaption(measurandCaptionFormat)
        End Get
    End Property

    Public Overloads ReadOnly Property CurrentOutputCaption() As String
        Get
            Return Me.CurrentOutputCaption(outputCaptionFormat)
        End Get
    End Property

#End Region

#Region " EVENTS "

    Public Event VoltageSensorEpochDone(ByVal sender As Object, ByVal e As EventArgs)

#End Region

End Class

Public Class VoltageCalibrationLine
    Inherits CalibrationLine
    Public Sub New(ByVal parentSensor As Sensor)
        Me.New("VoltageCalibrationLine", parentSensor)
    End Sub
    Public Sub New(ByVal instanceName As String, ByVal parentSensor As Sensor)
        MyBase.New(instanceName, parentSensor)
        ' Sets a default conversion line built from the constants 0, 0, 3.323 and 12 before
        ' any settings are read.
        MyBase.ConversionLine = New LineF(0, 0, 3.323!, 12)
        MyBase.SaveSlopeOffsetOnly = True
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not Me.disposed Then
                If disposing Then
                    GC.SuppressFinalize(Me)
                End If
                ' Indicate that the instance has been disposed.
                Me.disposed = True
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private disposed As Boolean

    Public Overrides Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)
        ' Null is rejected here, before the base read runs.
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
        MyBase.ReadSettings(iniScriber)
    End Sub

    Public Overrides Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
        MyBase.WriteSettings(iniScriber)
    End Sub
End Class
