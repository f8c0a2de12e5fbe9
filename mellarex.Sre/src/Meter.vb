''' <summary>
''' Holds a meter's number, size, flow, pressures, temperature, orifice coefficient and pulsation
''' description. Each setter refuses out-of-range values with a warning and ignores changes within a
''' small tolerance. Settings move through the Meter section, while ReadVariants loads from the
''' Tables and Meter sections under different key names and keeps legacy copies of pressure and
''' orifice coefficient.
''' </summary>
Public Class Meter
    Inherits BaseClass

#Region " CONSTRUCTORS "

    Public Sub New()
        Me.New("Meter")
    End Sub

    Public Sub New(ByVal instanceName As String)
        MyBase.New(instanceName)
    End Sub

#End Region

#Region " IDISPOSE "

    ' disposing flag.
    Private disposed As Boolean

    ''' <summary> Cleans up unmanaged resources owned by this instance, including the backing store.
    ''' This method has a protected scope. </summary>
    ''' <param name="disposing"> </param>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposed flag runs the body once; the base Dispose is called every time through the
        ' Finally block.
        Try
            If Not Me.disposed Then
                If disposing Then
                    ' dispose managed resources here
                    GC.SuppressFinalize(Me)
                End If
                Me.disposed = True
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region " SETTINGS "

    ' True if any settings where changed.
    Private _settingsChanged As Boolean   ' should be set to zero after writing the settings 
    ''' <summary>
    ''' Raised by any accepted change in the meter setters and cleared only by WriteSettings.
    ''' </summary>
    ReadOnly Property SettingsChanged() As Boolean
        Get
            Return _settingsChanged
        End Get
    End Property

    Private Const numberSettingName As String = "Number"
    Private Const sizeSettingName As String = "Size"
    Private Const flowSettingName As String = "Flow"
    Private Const pressureSettingName As String = "Pressure"
    Private Const dpSettingName As String = "Differential Pressure"
    Private Const orificeCoefficientSettingName As String = "Orifice Coefficient"
    Private Const pulsationDescriptionSettingName As String = "Pulsation"
    Private Const temperatureSettingName As String = "Temperature"
    ''' <summary>
    ''' Composite format filled with the meter number to build MeterFolderTitle.
    ''' </summary>
    Private Const meterFolderTitleFormat As String = "meter-{0}"

    Public Const NumberLength As Integer = 32

    Public Const PulsationDescriptionLength As Integer = 512

    Private Shared Sub applySectionName(ByVal iniscriber As mellarex.Configuration.IniSettings.Scriber)
        iniscriber.SectionName = "Meter"
    End Sub

    Public Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        applySectionName(iniScriber)

        ' Each default is the current field, so a missing entry keeps the value held. Numbers are
        ' converted with the program culture, and non-numeric text makes the conversion throw.
        iniScriber.DefaultValue = _number
        iniScriber.SettingName = numberSettingName
        Me.Number = iniScriber.SettingValue.ToString.Trim.Trim

        iniScriber.DefaultValue = _size
        iniScriber.SettingName = sizeSettingName
        ' Size starts at zero and must be at least 1, so a missing or smaller stored size only
        ' produces a warning and Size stays zero.
        Me.Size = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

        iniScriber.DefaultValue = _flow
        iniScriber.SettingName = flowSettingName
        Me.Flow = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

        iniScriber.DefaultValue = _pressure
        iniScriber.SettingName = pressureSettingName
        Me.Pressure = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

        iniScriber.DefaultValue = _dp
        iniScriber.SettingName = dpSettingName
        Me.DP = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

        iniScriber.DefaultValue = _orificeCoefficient
        iniScriber.SettingName = orificeCoefficientSettingName
        ' Read after Pressure, DP and Flow so that a derived coefficient uses the values just
        ' loaded.
        Me.OrificeCoefficient = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

        ' use default orifice if not set. 
        If Me.OrificeCoefficient <= 0 Then
            ' Reached only while the field still holds its initial zero, since the setter refuses
            ' anything below 1. The derived value must pass the same setter: pressure 100, dp 4
            ' and flow 40 give 40 / sqrt(400) = 2, which is stored, while a result below 1 leaves
            ' zero with a second warning.
            Me.OrificeCoefficient = Me.DefaultOrificeCoefficient()
        End If

        iniScriber.DefaultValue = _pulsationDescription
        iniScriber.SettingName = pulsationDescriptionSettingName
        ' An empty stored description is refused with a warning and the current text is kept.
        Me.PulsationDescription = iniScriber.SettingValue.ToString.Trim

        iniScriber.DefaultValue = _temperature
        iniScriber.SettingName = temperatureSettingName
        Me.Temperature = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)

        ' set test date to now.
        _testDate = Date.Now

        ' Persists only when some value read differed from the one held, including a derived
        ' orifice coefficient; the test date is not a setting and does not raise the flag.
        Me.WriteSettings(iniScriber)

    End Sub

    Public Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' Writes all eight entries or none. The test date, legacy values and coefficient date are
        ' never written here.
        If _settingsChanged Then

            applySectionName(iniScriber)

            iniScriber.SettingName = numberSettingName
            iniScriber.SettingValue = _number

            iniScriber.SettingName = sizeSettingName
            iniScriber.SettingValue = _size

            iniScriber.SettingName = flowSettingName
            iniScriber.SettingValue = _flow

            iniScriber.SettingName = pressureSettingName
            iniScriber.SettingValue = _pressure

            iniScriber.SettingName = dpSettingName
            iniScriber.SettingValue = _dp

            iniScriber.SettingName = orificeCoefficientSettingName
            iniScriber.SettingValue = _orificeCoefficient

            iniScriber.SettingName = pulsationDescriptionSettingName
            iniScriber.SettingValue = _pulsationDescription

            iniScriber.SettingName = temperatureSettingName
            iniScriber.SettingValue = _temperature

            _settingsChanged = False

        End If

    End Sub

    ''' <summary>
    ''' Four-digit year, then month, then day, so folder names sort in date order as plain text.
    ''' </summary>
    Private Shared _dataFolderTitleDateFormat As String = "yyyy-MM-dd"

    ''' <summary>
    ''' Gets the date folder name based on the test date.
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property DateFolderTitle() As String
        Get
            ' Follows _testDate, which ReadSettings resets to the current time, so the name
            ' follows the day of the latest read.
            Return _testDate.ToString(_dataFolderTitleDateFormat, Gopher.CultureInfo)
        End Get
    End Property

    ''' <summary>
    ''' Gets the meter folder name based on the meter number.
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property MeterFolderTitle() As String
        Get
            ' A meter number "A12" gives "meter-A12"; the Number setter refuses the listed
            ' file-name characters, so they never reach this name.
            Return String.Format(Gopher.CultureInfo, meterFolderTitleFormat, _number)
        End Get
    End Property

    ''' <summary>Reads the meter from the data file.</summary>
    Public Function ReadVariants(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Boolean
        If reader Is Nothing Then Throw New ArgumentNullException("reader")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")
        Me._number = reader.ReadString.Trim
        Me._size = reader.ReadSingle
        Me._flow = reader.ReadSingle
        Me._pressure = reader.ReadSingle
        Me._dp = reader.ReadSingle
        Me._orificeCoefficient = reader.ReadDouble
        Me._temperature = reader.ReadSingle
        Me._pulsationDescription = reader.ReadString.Trim
        Me._orificeCoefficientDateTime = Date.FromBinary(reader.ReadInt64)
        Me._testDate = Date.FromBinary(reader.ReadInt64)
        Me._legacyPressure = Me._pressure
        Me._legacyOrificeCoefficient = Me._orificeCoefficient
        Me._variantsChanged = False
        Return True
    End Function

    ''' <summary>Writes the meter to the data file, recording the locations in the file map.</summary>
    Public Sub WriteVariants(ByVal writer As System.IO.BinaryWriter, ByVal manager As FileManager)
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")
        manager.Header(FileMapLocation.MeterNumber) = writer.BaseStream.Position
        FileManager.Write(writer, Me._number, NumberLength)
        manager.Header(FileMapLocation.MeterSize) = writer.BaseStream.Position
        writer.Write(Me._size)
        manager.Header(FileMapLocation.MeterFlow) = writer.BaseStream.Position
        writer.Write(Me._flow)
        manager.Header(FileMapLocation.MeterPressure) = writer.BaseStream.Position
        writer.Write(Me._pressure)
        manager.Header(FileMapLocation.MeterDP) = writer.BaseStream.Position
        writer.Write(Me._dp)
        manager.Header(FileMapLocation.MeterOrificeCoefficient) = writer.BaseStream.Position
        writer.Write(Me._orificeCoefficient)
        manager.Header(FileMapLocation.MeterTemperature) = writer.BaseStream.Position
        writer.Write(Me._temperature)
        manager.Header(FileMapLocation.MeterPulsationDescription) = writer.BaseStream.Position
        FileManager.Write(writer, Me._pulsationDescription, PulsationDescriptionLength)
        manager.Header(FileMapLocation.MeterOrificeCoefficientDateTime) = writer.BaseStream.Position
        writer.Write(Me._orificeCoefficientDateTime.ToBinary)
        manager.Header(FileMapLocation.MeterTestDate) = writer.BaseStream.Position
        writer.Write(Me._testDate.ToBinary)
        Me._variantsChanged = False
    End Sub

    Public Function ReadVariants(ByVal ini As mellarex.Configuration.IniSettings.Scriber) As Boolean

        If ini Is Nothing Then Throw New ArgumentNullException("ini")

        ini.SectionName = "Tables"
        ' Kept as text because Number is a string; an empty entry is refused by Number and the
        ' current number stays.
        ini.DefaultValue = "1"
        ini.SettingName = "MeterNo"
        Me.Number = ini.SettingValue.ToString.Trim

        ini.SectionName = "Meter"
        ' Current values serve as defaults, so missing entries leave each property unchanged.
        ini.DefaultValue = Me.Size
        ini.SettingName = sizeSettingName
        Me.Size = Convert.ToSingle(ini.SettingValue, Gopher.CultureInfo)

        ini.SectionName = "Meter"
        ' A stored 2 with conversion factor f becomes 2f in program units, and the result must
        ' still reach the Flow setter's minimum of 1.
        ini.DefaultValue = Me.Flow / Convert.ToSingle(UnitsManager.ToProgram(VolumeUnit.MMCF, TimeUnit.Day))
        ini.SettingName = flowSettingName
        ' flow stored in MMCF per day in the INI file.
        ' this needs to be converted to program units
        Me.Flow = Convert.ToSingle(ini.SettingValue, Gopher.CultureInfo) * Convert.ToSingle(UnitsManager.ToProgram(VolumeUnit.MMCF, TimeUnit.Day))

        ini.SectionName = "Meter"
        ini.DefaultValue = Me.Pressure
        ini.SettingName = pressureSettingName
        Me.Pressure = Convert.ToSingle(ini.SettingValue, Gopher.CultureInfo)
        ' Captured after the setter, so when the stored pressure is refused, for instance 0.5, the
        ' legacy value is the pressure already held.
        _legacyPressure = Me.Pressure

        ini.SectionName = "Meter"
        ini.DefaultValue = Me.DP
        ini.SettingName = "DP"
        ' The setter enforces [0.1, 1000]; the key here is "DP", whereas the settings section uses
        ' "Differential Pressure".
        Me.DP = Convert.ToSingle(ini.SettingValue, Gopher.CultureInfo)

        ini.SectionName = "Meter"
        ini.DefaultValue = Me.OrificeCoefficient
        ini.SettingName = "Orifice"
        ' Read as Double to match the coefficient; values below 1 are refused with a warning.
        Me.OrificeCoefficient = Convert.ToDouble(ini.SettingValue, Gopher.CultureInfo)
        ' Copies the field after the setter, so it holds whichever coefficient survived
        ' validation.
        _legacyOrificeCoefficient = _orificeCoefficient

        ini.SectionName = "Meter"
        ' An empty default makes a missing entry fail the PulsationDescription empty check, giving
        ' a warning and keeping the current text.
        ini.DefaultValue = String.Empty
        ini.SettingName = "Compression"
        Me.PulsationDescription = ini.SettingValue.ToString.Trim.Trim

        ' in 2005 there is no temperature in the tables database.
        Me.Temperature = 100

        ' clear the change flag after reading the variants
        _variantsChanged = False

        ' Always True; problems surface as setter warnings or conversion exceptions.
        ' _settingsChanged is left as the setters set it, so values loaded here reach the Meter
        ' section on the next WriteSettings.
        Return True

    End Function

    ''' <summary>
    ''' The coefficient as read by ReadVariants, kept apart from OrificeCoefficient, which later
    ''' edits may change.
    ''' </summary>
    Private _legacyOrificeCoefficient As Double
    Public ReadOnly Property LegacyOrificeCoefficient() As Double
        Get
            Return _legacyOrificeCoefficient
        End Get
    End Property

    Private _legacyPressure As Single
    ''' <summary>
    ''' The pressure as read by ReadVariants, unaffected by later Pressure changes.
    ''' </summary>
    Public ReadOnly Property LegacyPressure() As Single
        Get
            Return _legacyPressure
        End Get
    End Property

    ''' <summary>
    ''' Returns the orifice coefficient based on pressure, differential pressure and flow.
    ''' </summary>
    ''' <param name="pressure"></param>
    ''' <param name="dp"></param>
    ''' <param name="flow"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateOrificeCoefficient(ByVal pressure As Single, ByVal dp As Single, ByVal flow As Single) As Double
        ' The Single product is widened to Double. A product of zero or less returns 0 instead of
        ' a square root, for example when either pressure or dp is zero.
        Dim denominator As Double = pressure * dp
        If denominator > 0 Then
            ' For pressure 100, dp 4 and flow 40: 100 * 4 = 400, sqrt(400) = 20, and 40 / 20 = 2.
            Return flow / Math.Sqrt(denominator)
        Else
            Return 0
        End If
    End Function

    Public Function DefaultOrificeCoefficient() As Double
        ' Uses the current fields, so call it only after Pressure, DP and Flow hold the intended
        ' values.
        Return Meter.CalculateOrificeCoefficient(_pressure, _dp, _flow)
    End Function

    ''' <summary>
    ''' Returns the orifice coefficient text based on pressure, differential pressure and flow.
    ''' </summary>
    ''' <param name="pressure"></param>
    ''' <param name="dp"></param>
    ''' <param name="flow"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalculateOrificeCoefficientText(ByVal pressure As Single, ByVal dp As Single, ByVal flow As Single) As String
        ' Formatted with four decimals in the program culture, so a coefficient of 2 shows as
        ' 2.0000 where the separator is a period.
        Return Meter.CalculateOrificeCoefficient(pressure, dp, flow).ToString(orificeCoefficientFormat, Gopher.CultureInfo)
    End Function

    Public Property DP() As Single
        Get
            Return _dp
        End Get
        Set(ByVal value As Single)
            ' Allowed range is [0.1, 1000]; values such as 0.05 or 1200 produce a warning and
            ' leave DP unchanged.
            Dim maxDP As Single = 1000
            Dim minDP As Single = 0.1F
            Dim dpTol As Single = 1 / 1000
            If value < minDP OrElse value > maxDP Then
                Me.StatusMessage = "Meter flowing differential pressure of {0} is out of range [{1},{2}]."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value, minDP, maxDP)
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                ' Differences up to 0.001 are ignored: with DP at 7, assigning 7.0005 neither
                ' stores it nor raises the flags.
                If Math.Abs(_dp - value) > dpTol Then
                    _dp = value
                    _settingsChanged = True
                    _variantsChanged = True
                End If
            End If
        End Set
    End Property

    Public Property Flow() As Single
        Get
            Return _flow
        End Get
        Set(ByVal value As Single)
            ' Only a lower bound applies; anything below 1 is refused with a warning, and changes
            ' of 0.001 or less are ignored.
            Dim FlowMin As Single = 1
            Dim FlowTol As Single = 1 / 1000
            If value < FlowMin Then
                Me.StatusMessage = "Meter flow of {0} is out of range. Flow must be at least {1}."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value, FlowMin)
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                If Math.Abs(_flow - value) > FlowTol Then
                    _flow = value
                    _settingsChanged = True
                    _variantsChanged = True
                End If
            End If
        End Set
    End Property


    Private Const userFlowFormat As String = "0.00"
    ReadOnly Property FlowCaption() As String
        Get
            ' Converts from program units to the user's flow units before formatting with two
            ' decimals.
            Return Gopher.Units.ToUserFlow(Me.Flow).ToString(userFlowFormat, Gopher.CultureInfo)
        End Get
    End Property

    Public Property Number() As String
        Get
            Return _number
        End Get
        Set(ByVal value As String)
            ' Empty or Nothing is refused with a warning, so Number never becomes empty through
            ' this setter.
            If value Is Nothing OrElse value.Length = 0 Then
                Me.StatusMessage = "Setting meter number to empty was averted - verify value."
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                ' Exact, case-sensitive comparison, so only a different string reaches the
                ' file-character check.
                If Not _number.Equals(value) Then
                    ' A value containing any of the listed characters is refused with a warning,
                    ' because the number is placed into MeterFolderTitle.
                    If Gopher.IncludesIllegalFileCharacters(value) Then
                        Me.StatusMessage = String.Format(Gopher.CultureInfo, "Meter number must not include the '{0}' characters", "/\:*?""<>|")
                        Gopher.LogShowWarning(Me.StatusMessage)
                    Else
                        _number = value
                        _settingsChanged = True
                        _variantsChanged = True
                    End If
                End If
            End If
        End Set
    End Property

    Public Property OrificeCoefficient() As Double
        Get
            Return _orificeCoefficient
        End Get
        Set(ByVal value As Double)
            ' A minimum of 1, which is why ReadSettings cannot keep a derived coefficient below 1.
            Dim minOrifice As Single = 1
            Dim orificeTol As Single = 1 / 1000
            If value < minOrifice Then
                Me.StatusMessage = "Orifice coefficient of {0} is out of range -- must be at least {1}."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value, minOrifice)
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                ' Changes of 0.001 or less are ignored: moving from 2.0 to 2.0005 is neither
                ' stored nor flagged.
                If Math.Abs(_orificeCoefficient - value) > orificeTol Then
                    _orificeCoefficient = value
                    _settingsChanged = True
                    _variantsChanged = True
                End If
            End If
        End Set
    End Property

    Public Property OrificeCoefficientDateTime() As Date
        Get
            Return _orificeCoefficientDateTime
        End Get
        Set(ByVal value As Date)
            ' Not validated, not flagged and not written to settings.
            _orificeCoefficientDateTime = value
        End Set
    End Property

    Private Const orificeCoefficientFormat As String = "0.0000"
    ReadOnly Property OrificeCoefficientText() As String
        Get
            ' Uses the same four-decimal format as CalculateOrificeCoefficientText, so stored and
            ' derived text line up.
            Return _orificeCoefficient.ToString(orificeCoefficientFormat, Gopher.CultureInfo)
        End Get
    End Property

    Public Property Pressure() As Single
        Get
            Return _pressure
        End Get
        Set(ByVal value As Single)
            Dim PressureMin As Single = 1
            ' Coarser tolerance than the other values: with pressure at 2000, assigning 2000.05 is
            ' ignored while 2000.2 is stored.
            Dim pressureTol As Single = 1 / 10
            If value < PressureMin Then
                Me.StatusMessage = "Meter pressure of {0} is out of range -- must be at least {1}."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value, PressureMin)
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                If Math.Abs(_pressure - value) > pressureTol Then
                    _pressure = value
                    _settingsChanged = True
                    _variantsChanged = True
                End If
            End If
        End Set
    End Property

    Public Property PulsationDescription() As String
        Get
            Return _pulsationDescription
        End Get
        Set(ByVal value As String)
            If value Is Nothing OrElse value.Length = 0 Then
                Me.StatusMessage = "Setting pulsation description to empty was averted - check value."
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                ' Exact comparison, so any difference in spelling, case or spacing counts as a
                ' change.
                If Not _pulsationDescription.Equals(value) Then
                    _pulsationDescription = value
                    _settingsChanged = True
                    _variantsChanged = True
                End If
            End If
        End Set
    End Property

    Public Property Size() As Single
        Get
            Return _size
        End Get
        Set(ByVal value As Single)
            ' Lower bound 1; since _size starts at zero, Size stays zero until a value of at least
            ' 1 is accepted.
            Dim SizeMin As Single = 1
            Dim sizeTol As Single = 1 / 1000
            If value < SizeMin Then
                Me.StatusMessage = "Meter size of {0} is out of range -- must be at least {1}."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value, SizeMin)
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                If Math.Abs(_size - value) > sizeTol Then
                    _size = value
                    _settingsChanged = True
                    _variantsChanged = True
                End If
            End If
        End Set
    End Property

    Public Property Temperature() As Single
        Get
            Return _temperature
        End Get
        Set(ByVal value As Single)
            ' Only a lower bound of -32 applies, and changes of 0.1 or less are ignored.
            Dim TemperatureMin As Single = -32
            Dim temperatureTol As Single = 1 / 10
            If value < TemperatureMin Then
                Me.StatusMessage = "Meter temperature of {0} is out of range -- must be at least {1}."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value, TemperatureMin)
                Gopher.LogShowWarning(Me.StatusMessage)
            Else
                If Math.Abs(_temperature - value) > temperatureTol Then
                    _temperature = value
                    _settingsChanged = True
                    _variantsChanged = True
                End If
            End If
        End Set
    End Property

    Private _testDate As Date
    Public Property TestDate() As Date
        Get
            Return _testDate
        End Get
        Set(ByVal value As Date)
            ' Not validated or flagged, and ReadSettings overwrites it with the current time.
            _testDate = value
        End Set
    End Property

    Private _variantsChanged As Boolean
    ''' <summary>
    ''' Gets the value
    ''' <c>true</c>
    ''' if the variants have changed.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property VariantsChanged() As Boolean
        Get
            ' Set by any accepted change in the meter setters and cleared only by ReadVariants.
            Return _variantsChanged
        End Get
    End Property

#End Region

#Region " DATA "

    ' meter differential pressure
    Private _dp As Single = 7.0!
    ' meter flow
    Private _flow As Single = 583333.33!
    ' meter number
    Private _number As String = String.Empty
    'Orifice for the test
    Private _orificeCoefficient As Double
    ' meter pressure
    Private _pressure As Single = 2000
    ' Related to the compression on the source.  This has no impact on the critical
    ' flow but it impacts the volume bottle pressure at which the critical flow is 
    ' achieved.
    Private _pulsationDescription As String = String.Empty
    ' meter size
    Private _size As Single
    ' meter temperature
    Private _temperature As Single = 100
    ' default date of the orifice coefficient
    Private _zeroReferenceDateTime As Date = Date.Parse("01/01/2000", Gopher.CultureInfo)
    ' date of the orifice coefficient
    Private _orificeCoefficientDateTime As Date = _zeroReferenceDateTime

#End Region

End Class
