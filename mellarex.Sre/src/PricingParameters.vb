Imports mellarex.Support

Public Class UnitsManager
    Inherits BaseClass

    Public Sub New()
        Me.New("Settings")
    End Sub
    Public Sub New(ByVal instanceName As String)
        MyBase.New(instanceName)
    End Sub

    ''' <summary>
    ''' Standard dispose pattern: the disposed flag makes repeated calls do nothing in this class,
    ''' while the Finally block runs the base Dispose on every call.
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

#Region " SETTINGS "

    ''' <summary>
    ''' The gas price is entered per thousand cubic feet, so GasPriceInProgramUnits divides it by
    ''' the CF-per-MCF scaler.
    ''' </summary>
    Friend Const userGasPriceVolumeUnit As VolumeUnit = VolumeUnit.MCF
    ''' <summary>
    ''' Program flows are held in cubic feet per hour, and the ToProgram and ToUser methods convert
    ''' to and from these units.
    ''' </summary>
    Friend Const programVolumeUnits As VolumeUnit = VolumeUnit.CF
    Friend Const programTimeUnits As TimeUnit = TimeUnit.Hour

    ''' <summary>
    ''' Either unit property setter sets this when its value changes; ReadMetafile and WriteMetafile
    ''' clear it.
    ''' </summary>
    Private _metafileSettingsChanged As Boolean
    Public ReadOnly Property MetafileSettingsChanged() As Boolean
        Get
            Return _metafileSettingsChanged
        End Get
    End Property

    ''' <summary>
    ''' The unit setters set this together with the metafile flag, but only WriteSettings clears it,
    ''' so it decides whether WriteSettings writes anything.
    ''' </summary>
    Private _settingsChanged As Boolean
    Public ReadOnly Property SettingsChanged() As Boolean
        Get
            Return _settingsChanged
        End Get
    End Property

    ''' <summary>
    ''' Every read and write in this class targets the "System" section, and WriteSettings leaves
    ''' the scriber pointing at it.
    ''' </summary>
    Private Shared Sub applySectionName(ByVal iniscriber As mellarex.Configuration.IniSettings.Scriber)

        iniscriber.SectionName = "System"

    End Sub

    Private Const userVolumeUnitsSettingName As String = "Volume Units"
    Private Const userTimeUnitsSettingName As String = "Time Units"
    ''' <summary>
    ''' Reads settings shared between all instances of the project.
    ''' </summary>
    Public Sub ReadMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        applySectionName(iniScriber)

        ' The current unit name is offered as the default, so a missing entry returns that name
        ' and keeps the current unit.
        iniScriber.DefaultValue = _userVolumeUnits.ToString
        iniScriber.SettingName = userVolumeUnitsSettingName
        Dim setting As String = iniScriber.SettingValue.ToString.Trim
        ' Text that does not name a defined VolumeUnit, including an empty entry, falls back to
        ' MMCF instead of keeping the current value.
        If [Enum].IsDefined(GetType(VolumeUnit), setting) Then
            ' The fields are assigned directly rather than through the properties, so reading
            ' never sets the changed flags.
            Me._userVolumeUnits = CType([Enum].Parse(GetType(VolumeUnit), setting, True), VolumeUnit)
        Else
            Me._userVolumeUnits = VolumeUnit.MMCF
        End If

        iniScriber.DefaultValue = _userTimeUnits.ToString
        iniScriber.SettingName = userTimeUnitsSettingName
        setting = iniScriber.SettingValue.ToString.Trim
        If [Enum].IsDefined(GetType(TimeUnit), setting) Then
            Me._userTimeUnits = CType([Enum].Parse(GetType(TimeUnit), setting, True), TimeUnit)
        Else
            ' Unrecognized time text falls back to Day, which is also the field default.
            Me._userTimeUnits = TimeUnit.Day
        End If

        ' Only the metafile flag is cleared, so a SettingsChanged left pending by an earlier
        ' property change survives the read.
        Me._metafileSettingsChanged = False

    End Sub

    ''' <summary>
    ''' Reads settings shared between instances of the DAQ as well as the site settings file.
    ''' </summary>
    Public Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' After the read, WriteSettings writes only when a property change is still pending, so a
        ' plain read writes nothing back.
        Me.ReadMetafile(iniScriber)
        Me.WriteSettings(iniScriber)

    End Sub

    Public Sub WriteMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        applySectionName(iniScriber)
        iniScriber.SettingName = userVolumeUnitsSettingName
        ' Enum names are written, which are the same names ReadMetafile accepts through
        ' Enum.IsDefined.
        iniScriber.SettingValue = Me._userVolumeUnits.ToString(Gopher.CultureInfo)
        iniScriber.SettingName = userTimeUnitsSettingName
        iniScriber.SettingValue = Me._userTimeUnits.ToString(Gopher.CultureInfo)
        Me._metafileSettingsChanged = False

    End Sub

    Public Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' Pending changes are written through WriteMetafile, which also clears the metafile flag;
        ' either branch leaves the scriber on the "System" section.
        If Me._settingsChanged Then
            Me.WriteMetafile(iniScriber)
            applySectionName(iniScriber)
            Me._settingsChanged = False
        Else
            applySectionName(iniScriber)
        End If

    End Sub

#End Region

#Region " CONVERSIONS "

    ''' <summary>
    ''' Returns the scaler to use to move from one time unit to another.
    ''' </summary>
    ''' <param name="units"></param>
    ''' <param name="baseUnits"></param>
    Public Shared Function Scaler(ByVal units As TimeUnit, ByVal baseUnits As TimeUnit) As Double

        ' Gives the factor that converts a rate expressed per baseUnits into a rate per units,
        ' with time as the denominator: Scaler(Hour, Day) is 1/24 because 48 CF per day is 48 ×
        ' 1/24 = 2 CF per hour. A year is taken as 365 days. A value outside Hour, Day and Year
        ' matches no case, and the function then returns the Double default of 0.
        Select Case units
            Case TimeUnit.Hour
                Select Case baseUnits
                    Case TimeUnit.Hour : Return 1
                    Case TimeUnit.Day : Return 1 / 24.0
                    Case TimeUnit.Year : Return 1 / (24.0 * 365.0)
                End Select
            Case TimeUnit.Day
                Select Case baseUnits
                    Case TimeUnit.Hour : Return 24
                    Case TimeUnit.Day : Return 1
                    Case TimeUnit.Year : Return 1 / (365.0)
                End Select
            Case TimeUnit.Year
                Select Case baseUnits
                    Case TimeUnit.Hour : Return 24 * 365
                    Case TimeUnit.Day : Return 365
                    Case TimeUnit.Year : Return 1
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Returns the scaler to use to move from one volume unit to another.
    ''' </summary>
    ''' <param name="units"></param>
    ''' <param name="baseUnits"></param>
    Public Shared Function Scaler(ByVal units As VolumeUnit, ByVal baseUnits As VolumeUnit) As Double

        ' Gives the factor that converts a volume in baseUnits into a volume in units: Scaler(CF,
        ' MCF) is 1000, so 2.5 MCF becomes 2500 CF. Like the time overload, it takes a value from
        ' the second argument's units to the first's. An unlisted value returns 0.
        Select Case units
            Case VolumeUnit.CF
                Select Case baseUnits
                    Case VolumeUnit.CF : Return 1
                    Case VolumeUnit.MCF : Return 1000
                    Case VolumeUnit.MMCF : Return 1000000
                End Select
            Case VolumeUnit.MCF
                Select Case baseUnits
                    Case VolumeUnit.CF : Return 1 / 1000.0
                    Case VolumeUnit.MCF : Return 1
                    Case VolumeUnit.MMCF : Return 1000
                End Select
            Case VolumeUnit.MMCF
                Select Case baseUnits
                    Case VolumeUnit.CF : Return 1 / 1000000.0
                    Case VolumeUnit.MCF : Return 1 / 1000.0
                    Case VolumeUnit.MMCF : Return 1
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Returns the annual flow
    ''' </summary>
    ''' <param name="flow">The flow per hour.</param>
    Public Shared Function ToAnnualFlow(ByVal flow As Double) As Double

        ' Scaler(Year, Hour) is 24 × 365 = 8760, so an hourly flow of 10 gives 87600 per year.
        Return flow * UnitsManager.ToUser(TimeUnit.Year)

    End Function

    ''' <summary>
    ''' Returns the gas price in program units which is $/cf
    ''' </summary>
    Public Shared ReadOnly Property GasPriceInProgramUnits() As Decimal
        Get
            ' The station price is per MCF, and dividing by Scaler(CF, MCF) = 1000 gives dollars
            ' per cubic foot, so 4.50 becomes 0.0045. The value passes through Double before it is
            ' turned back into Decimal.
            Return Convert.ToDecimal(Convert.ToDouble(Gopher.Station.GasPrice) / _
                UnitsManager.Scaler(UnitsManager.programVolumeUnits, UnitsManager.userGasPriceVolumeUnit))
        End Get
    End Property

    ''' <summary>
    ''' Returns the unit flow rate caption.
    ''' </summary>
    ''' <param name="volumeUnits">Specifies the volume units.</param>
    ''' <param name="timeUnits">Specifies the time unit.</param>
    Public Shared Function UnitCaption(ByVal volumeUnits As VolumeUnit, ByVal timeUnits As TimeUnit) As String

        ' Joins the two captions with a slash, so MMCF and Day give "MMCF/DAY".
        Return String.Format(Gopher.CultureInfo, "{0}/{1}", UnitsManager.UnitCaption(volumeUnits), UnitsManager.UnitCaption(timeUnits))

    End Function

    ''' <summary>
    ''' Returns the units of time.
    ''' </summary>
    ''' <param name="unit">Specifies the time unit.</param>
    Public Shared Function UnitCaption(ByVal unit As TimeUnit) As String

        Select Case unit
            Case TimeUnit.Hour
                Return "HR"
            Case TimeUnit.Day
                Return "DAY"
            Case TimeUnit.Year
                Return "YEAR"
            Case Else
                ' Values outside the three defined units give an empty caption, so a combined
                ' caption would read like "MCF/".
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Returns the units of volume.
    ''' </summary>
    ''' <param name="unit">Specifies the volume units.</param>
    Public Shared Function UnitCaption(ByVal unit As VolumeUnit) As String

        Select Case unit
            Case VolumeUnit.CF
                Return "CF"
            Case VolumeUnit.MCF
                Return "MCF"
            Case VolumeUnit.MMCF
                Return "MMCF"
            Case Else
                Return String.Empty
        End Select

    End Function

    Public Function UserFlowCaption() As String

        ' Uses the instance's current units; with the field defaults this returns "MMCF/DAY".
        Return UnitsManager.UnitCaption(Me._userVolumeUnits, Me._userTimeUnits)

    End Function

    Public Function UserVolumeCaption() As String

        Return UnitsManager.UnitCaption(Me._userVolumeUnits)

    End Function

    ''' <summary>
    ''' Converts from a program units to user units for gas flow rate.
    ''' </summary>
    ''' <param name="volumeUnits">Specifies the units of volume.</param>
    ''' <param name="timeUnits">Specifies the units of time.</param>
    Public Shared Overloads Function ToProgram(ByVal volumeUnits As VolumeUnit, ByVal timeUnits As TimeUnit) As Double

        ' Gives the factor that turns a flow in the given user units into CF per hour: for MMCF
        ' per day it is 1/24 × 1,000,000 ≈ 41666.7, the reciprocal of the matching ToUser factor.
        Return UnitsManager.Scaler(TimeUnit.Hour, timeUnits) * UnitsManager.Scaler(VolumeUnit.CF, volumeUnits)

    End Function

    ''' <summary>
    ''' Converts from a program units to user units for gas flow rate.
    ''' </summary>
    ''' <param name="flow">The flow per user time unit.</param>
    Public Function ToProgramFlow(ByVal flow As Double) As Double

        ' Applies the same product as ToProgram with the instance's user units, so 0.024 MMCF per
        ' day becomes 0.024 × 1,000,000 × 1/24 = 1000 CF per hour.
        Return flow * UnitsManager.Scaler(VolumeUnit.CF, Me._userVolumeUnits) * _
            UnitsManager.Scaler(TimeUnit.Hour, Me._userTimeUnits)

    End Function

    ''' <summary>
    ''' Converts from a program volume units to user units for gas.
    '''  </summary>
    ''' <param name="volume">The toVolume to convert.</param>
    Public Function ToProgramVolume(ByVal volume As Double) As Double

        ' Only the volume scaler applies here, so 2 MCF becomes 2000 CF.
        Return volume * UnitsManager.Scaler(VolumeUnit.CF, Me._userVolumeUnits)

    End Function

    ''' <summary>
    ''' Converts from program flow rate to user flow rate.
    ''' </summary>
    ''' <param name="volumeUnits">Specifies the units of volume.</param>
    ''' <param name="timeUnits">Specifies the units of time.</param>
    Public Shared Overloads Function ToUser(ByVal volumeUnits As VolumeUnit, ByVal timeUnits As TimeUnit) As Double

        ' Gives the factor from CF per hour to the given units: for MMCF per day it is 24 ×
        ' 0.000001 = 0.000024.
        Return UnitsManager.Scaler(timeUnits, TimeUnit.Hour) * UnitsManager.Scaler(volumeUnits, VolumeUnit.CF)

    End Function

    ''' <summary>
    ''' Converts from a program time units to external uncertainty units for gas.
    ''' </summary>
    ''' <param name="units">Specifies the units of time.</param>
    Public Shared Overloads Function ToUser(ByVal units As TimeUnit) As Double

        ' Gives the multiplier from a per-hour value to a per-units value, for example 24 for Day.
        Return UnitsManager.Scaler(units, TimeUnit.Hour)

    End Function

    ''' <summary>
    ''' Converts from a program volume units to external uncertainty units for gas.
    ''' </summary>
    ''' <param name="units">Specifies the units of volume.</param>
    Public Shared Overloads Function ToUser(ByVal units As VolumeUnit) As Double

        ' Gives the multiplier from cubic feet to the given volume unit, for example 0.001 for
        ' MCF.
        Return UnitsManager.Scaler(units, VolumeUnit.CF)

    End Function

    ''' <summary>
    ''' Converts from a program flow units to external uncertainty units for gas.
    ''' </summary>
    ''' <param name="flow">The program flow rate.</param>
    Public Function ToUserFlow(ByVal flow As Double) As Double

        ' With MMCF and Day as user units, 1000 CF per hour gives 1000 × 0.000024 = 0.024.
        Return flow * UnitsManager.ToUser(Me._userVolumeUnits, Me._userTimeUnits)

    End Function

    ''' <summary>
    ''' Converts from a program volume units to user units for gas.
    ''' </summary>
    ''' <param name="volume">The toVolume to convert.</param>
    Public Function ToUserVolume(ByVal volume As Double) As Double

        ' With MCF as the user unit, 2500 CF gives 2.5.
        Return volume * UnitsManager.ToUser(Me._userVolumeUnits)

    End Function

#End Region

#Region " LINE SOURCES "

    ''' <summary>
    ''' The Day default matches the fallback ReadMetafile uses for an unrecognized entry.
    ''' </summary>
    Private _userTimeUnits As TimeUnit = TimeUnit.Day
    ''' <summary>
    ''' Gets or sets the user time units for displaying results.
    ''' </summary>
    Public Property UserTimeUnits() As TimeUnit
        Get
            Return Me._userTimeUnits
        End Get
        Set(ByVal value As TimeUnit)
            ' Only a real change sets both flags, so assigning the same unit leaves nothing to
            ' write.
            If Me._userTimeUnits <> value Then
                Me._userTimeUnits = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The MMCF default matches the ReadMetafile fallback.
    ''' </summary>
    Private _userVolumeUnits As VolumeUnit = VolumeUnit.MMCF
    ''' <summary>
    ''' Gets or sets the user volume units for displaying results.
    ''' </summary>
    Public Property UserVolumeUnits() As VolumeUnit
        Get
            Return Me._userVolumeUnits
        End Get
        Set(ByVal value As VolumeUnit)
            If Me._userVolumeUnits <> value Then
                Me._userVolumeUnits = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

#End Region

End Class

''' <summary>
''' A pure static class for performing basic maths.
''' </summary>
Public NotInheritable Class Unary

    ''' <summary>
    ''' The private constructor keeps the class from being instantiated, since all its members are
    ''' shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the nearest value larger than the value.
    ''' </summary>
    ''' <param name="value">The value to round up.</param>
    ''' <param name="relativeDecimal">The decimal place relative to the first non zero digit to round up</param>
    Public Shared Function Ceiling(ByVal value As Double, ByVal relativeDecimal As Integer) As Double

        ' Zero has no leading digit and would give a zero factor, so it is returned unchanged.
        If value = 0 Then Return value

        ' The factor is 10^(Exponent(value) - relativeDecimal): for 32.12 with relativeDecimal 1
        ' it is 10^0 = 1 and the result is 33; with relativeDecimal 0 it is 10 and the result is
        ' 40.
        Dim factor As Double = Unary.DecimalValue(value, -relativeDecimal)

        ' Math.Ceiling rounds toward positive infinity, so -32.12 with relativeDecimal 1 gives
        ' -32.
        Return factor * Math.Ceiling(value / factor)

    End Function

    ''' <summary>
    ''' Returns the decimal value based on the first non-zero digit.  Thus, the decimal value of
    ''' -32.12 is 10, which is the value of the least decimal left shift by one of the most significant 
    ''' digit in the number.
    ''' </summary>
    ''' <param name="value">The value to evaluate.</param>
    ''' <param name="decimalLeftShift">The amount the decimal place is moved to the left.</param>
    Public Shared Function DecimalValue(ByVal value As Double, ByVal decimalLeftShift As Integer) As Double

        If value = 0 Then
            Return 0
        Else
            ' Adds the shift to the exponent of the leading digit: 0.00123 has exponent -3, so a
            ' shift of 2 gives 10^-1 = 0.1.
            Return 10 ^ (Unary.Exponent(value) + decimalLeftShift)
        End If

    End Function

    ''' <summary>
    ''' Returns the exponent based on the first non-zero digit.  Thus, the exponent of
    ''' -32.12 is 1, which is the power of the most significant digit in the number.
    ''' </summary>
    ''' <param name="value">The value to evaluate.</param>
    Public Shared Function Exponent(ByVal value As Double) As Integer

        If value = 0 Then
            Return 0
        Else
            ' Takes the floor of log10 of the magnitude, so 32.12 gives 1, 999 gives 2 and 0.05
            ' gives -2; the sign of the value is ignored.
            Return System.Convert.ToInt32(Math.Floor(Math.Log10(Math.Abs(value))))
        End If

    End Function

    ''' <summary>
    ''' Returns the exponent based on the first non-zero digit.  Thus, the exponent of
    ''' -.00123 is -2, which is the power of the most significant digit in the number.
    ''' </summary>
    ''' <param name="value">The value to evaluate.</param>
    ''' <param name="useEngineeringScale">
    ''' Specifies true if use engineering scale is used.  
    ''' Such scale gives mille = -3, milli = -6, and so forth.</param>
    Public Shared Function Exponent(ByVal value As Double, _
    ByVal useEngineeringScale As Boolean) As Integer

        If value = 0 Then
            Return 0
        ElseIf useEngineeringScale Then
            ' Rounds down to the next lower multiple of three, so exponent 4 gives 3, exponent -4
            ' gives -6 and exponent -2 gives -3.
            Return 3 * System.Convert.ToInt32(Math.Floor(Unary.Exponent(value) / 3.0))
        Else
            Return Unary.Exponent(value)
        End If

    End Function

    ''' <summary>
    ''' Returns a string for displaying a number with the specified number of decimal places.
    ''' Thus, .012 with 2 decimal places is displayed as 0.01.
    ''' </summary>
    ''' <param name="value">The value to evaluate.</param>
    ''' <param name="decimalPlaces">The number of decimal places to display.</param>
    Public Shared Function FixedFormat(ByVal value As Double, ByVal decimalPlaces As Integer) As String

        ' Returns a numeric format pattern, not the formatted number, and counts the places from
        ' the leading digit: 5.6 with 2 gives "0.00", while 123.4 with 2 gives 2 - 2 = 0 and the
        ' pattern "0".
        decimalPlaces = decimalPlaces - Unary.Exponent(value)
        If decimalPlaces > 0 Then
            Return "0." & New String("0"c, decimalPlaces)
        Else
            Return "0"
        End If

    End Function

    ''' <summary>
    ''' Returns the nearest value smaller than the sample
    ''' </summary>
    ''' <param name="value">The value to Dfloor.</param>
    ''' <param name="relativeDecimal">The decimal place relative to the first non zero digit to round down</param>
    Public Shared Function Floor(ByVal value As Double, ByVal relativeDecimal As Integer) As Double

        ' Zero is returned unchanged for the same reason as in Ceiling.
        If value = 0 Then Return value

        Dim factor As Double = Unary.DecimalValue(value, -relativeDecimal)

        ' Math.Floor rounds toward negative infinity, so 32.12 with relativeDecimal 1 gives 32 and
        ' -32.12 gives -33.
        Return factor * Math.Floor(value / factor)

    End Function

End Class
