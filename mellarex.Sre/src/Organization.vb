''' <summary>
''' Holds an organization's name and address as fields guarded by change flags. ReadSettings and
''' WriteSettings move them through the Organization section. ReadVariants loads the same fields
''' from the Tables and Facility sections and then marks them unchanged.
''' </summary>
Public Class Organization
    Inherits BaseClass


#Region " CONSTRUCTORS "

    Public Sub New()
        Me.New("Organization")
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
        ' The disposed flag makes the body run only once, while the Finally block still calls the
        ' base Dispose on every call, even if the body throws.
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
    ''' Raised by the Name, Address, City, State and ZipCode setters and cleared only by
    ''' WriteSettings and ReadVariants.
    ''' </summary>
    ReadOnly Property SettingsChanged() As Boolean
        Get
            Return _settingsChanged
        End Get
    End Property

    Private Const nameSettingName As String = "Name"
    Private Const addressSettingName As String = "Address1"
    Private Const citySettingName As String = "City"
    Private Const stateSettingName As String = "State"
    Private Const zipSettingName As String = "Zip Code"

    Public Const NameLength As Integer = 64
    Public Const ZipCodeLength As Integer = 32

    ''' <summary>
    ''' Shared by reading and writing so both always address the same section.
    ''' </summary>
    Private Shared Sub applySectionName(ByVal iniscriber As mellarex.Configuration.IniSettings.Scriber)
        iniscriber.SectionName = "Organization"
    End Sub

    Public Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        applySectionName(iniScriber)

        ' The current field is the default, so a missing entry returns the value already held and
        ' leaves the change flags alone.
        iniScriber.DefaultValue = _name
        iniScriber.SettingName = nameSettingName
        ' An empty stored name is refused by the Name setter with a warning, leaving the previous
        ' name in place.
        Me.Name = iniScriber.SettingValue.ToString.Trim

        iniScriber.DefaultValue = _address
        iniScriber.SettingName = addressSettingName
        Me.Address = iniScriber.SettingValue.ToString.Trim

        iniScriber.DefaultValue = _city
        iniScriber.SettingName = citySettingName
        Me.City = iniScriber.SettingValue.ToString.Trim

        iniScriber.DefaultValue = _state
        iniScriber.SettingName = stateSettingName
        Me.State = iniScriber.SettingValue.ToString.Trim

        iniScriber.DefaultValue = _zipCode
        iniScriber.SettingName = zipSettingName
        Me.ZipCode = iniScriber.SettingValue.ToString.Trim

        ' Writes back only if some value read differed from the one held, for example a stored
        ' name replacing the initial empty one; a read that changes nothing writes nothing.
        Me.WriteSettings(iniScriber)

    End Sub

    Public Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' Writes all five entries or none. Clearing the flag afterwards means a second call with
        ' no edits in between writes nothing.
        If _settingsChanged Then

            applySectionName(iniScriber)

            iniScriber.SettingName = nameSettingName
            iniScriber.SettingValue = _name

            iniScriber.SettingName = addressSettingName
            iniScriber.SettingValue = _address

            iniScriber.SettingName = citySettingName
            iniScriber.SettingValue = _city

            iniScriber.SettingName = stateSettingName
            iniScriber.SettingValue = _state

            iniScriber.SettingName = zipSettingName
            iniScriber.SettingValue = _zipCode

            _settingsChanged = False

        End If

    End Sub


    ''' <summary>
    ''' Set the variants parameters from the ini file.
    ''' </summary>
    ''' <remarks></remarks>
    ''' <summary>Reads the organization from the data file.</summary>
    Public Function ReadVariants(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Boolean
        If reader Is Nothing Then Throw New ArgumentNullException("reader")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")
        Me._uniqueId = reader.ReadInt64
        Me._name = reader.ReadString.Trim
        Me._address = reader.ReadString.Trim
        Me._city = reader.ReadString.Trim
        Me._state = reader.ReadString.Trim
        Me._zipCode = reader.ReadString.Trim
        Me._variantsChanged = False
        Return True
    End Function

    ''' <summary>Writes the organization to the data file, recording the locations in the file map.</summary>
    Public Sub WriteVariants(ByVal writer As System.IO.BinaryWriter, ByVal isNew As Boolean, ByVal manager As FileManager)
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")
        manager.Header(FileMapLocation.OrganizationUniqueId) = writer.BaseStream.Position
        writer.Write(Me._uniqueId)
        manager.Header(FileMapLocation.OrganizationName) = writer.BaseStream.Position
        FileManager.Write(writer, Me._name, NameLength)
        manager.Header(FileMapLocation.OrganizationAddress) = writer.BaseStream.Position
        FileManager.Write(writer, Me._address, NameLength)
        manager.Header(FileMapLocation.OrganizationCity) = writer.BaseStream.Position
        FileManager.Write(writer, Me._city, NameLength)
        manager.Header(FileMapLocation.OrganizationState) = writer.BaseStream.Position
        FileManager.Write(writer, Me._state, NameLength)
        manager.Header(FileMapLocation.OrganizationZipCode) = writer.BaseStream.Position
        FileManager.Write(writer, Me._zipCode, ZipCodeLength)
        Me._variantsChanged = False
    End Sub

    Public Function ReadVariants(ByVal ini As mellarex.Configuration.IniSettings.Scriber) As Boolean

        If ini Is Nothing Then Throw New ArgumentNullException("ini")

        ' Let's first read the facility number from the ini file
        ini.SectionName = "Tables"
        ini.DefaultValue = 1
        ini.SettingName = "FacNo"
        ' Converted with the program culture. A zero or negative id is refused by UniqueId with a
        ' warning, keeping the previous id.
        Me.UniqueId = Convert.ToInt64(ini.SettingValue, Gopher.CultureInfo)

        ' Key names match the settings section except the zip code, which is read here under
        ' "Zip".
        ini.SectionName = "Facility"

        ' Missing entries come back as "N/A", which passes every setter, including the non-empty
        ' check on Name.
        ini.DefaultValue = "N/A"
        ini.SettingName = nameSettingName
        Me.Name = ini.SettingValue.ToString.Trim

        ini.DefaultValue = "N/A"
        ini.SettingName = addressSettingName
        Me.Address = ini.SettingValue.ToString.Trim

        ini.DefaultValue = "N/A"
        ini.SettingName = citySettingName
        Me.City = ini.SettingValue.ToString.Trim

        ini.DefaultValue = "N/A"
        ini.SettingName = stateSettingName
        Me.State = ini.SettingValue.ToString.Trim

        ini.DefaultValue = "N/A"
        ini.SettingName = "Zip"
        Me.ZipCode = ini.SettingValue.ToString.Trim

        ' clear the change flags after reading the variants
        _variantsChanged = False
        ' Both flags are cleared, so values loaded here count as unchanged and a following
        ' WriteSettings does not copy them into the Organization section.
        _settingsChanged = False

        Return True

    End Function


    ' Flag to indicate changes in the variant values.
    Private _variantsChanged As Boolean
    ''' <summary>
    ''' True after any setter accepted a new value; cleared only by ReadVariants.
    ''' </summary>
    Public ReadOnly Property VariantsChanged() As Boolean
        Get
            Return _variantsChanged
        End Get
    End Property

#End Region

#Region " NAME "

    ' name of the organization
    Private _name As String = String.Empty
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' Empty or Nothing is refused with a warning and the field is left as it was, so Name
            ' never becomes empty through this setter.
            If value Is Nothing OrElse value.Length = 0 Then

                ' name may not be nothing
                Me.StatusMessage = "Setting organization name to empty is not allowed - verify value."
                Gopher.LogShowWarning(Me.StatusMessage)

            ElseIf _name Is Nothing OrElse Not _name.Equals(value) Then

                _name = value
                _settingsChanged = True
                _variantsChanged = True

            End If
        End Set
    End Property

    ' unique ID of the organization
    Private _uniqueId As Long
    Public Property UniqueId() As Long
        Get
            Return _uniqueId
        End Get
        Set(ByVal value As Long)
            ' Zero or negative ids are refused with a warning. An accepted id raises neither
            ' change flag, and WriteSettings never writes it.
            If value <= 0 Then

                ' unique ID must be positive
                Me.StatusMessage = "Organization unique ID must be positive."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value)
                Gopher.LogShowWarning(Me.StatusMessage)

            ElseIf _uniqueId <> value Then

                _uniqueId = value

            End If
        End Set
    End Property

#End Region

#Region " ADDRESS and others "

    ' address line of the organization
    Private _address As String = String.Empty
    Public Property Address() As String
        Get
            Return _address
        End Get
        Set(ByVal value As String)
            ' Unlike Name, any value is accepted here, including empty or Nothing; only a
            ' different value raises the flags.
            If _address Is Nothing OrElse Not _address.Equals(value) Then
                _address = value
                _settingsChanged = True
                _variantsChanged = True
            End If
        End Set
    End Property

    ' city of the organization
    Private _city As String = String.Empty
    Public Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            ' Same rule as Address: any differing value is stored and flagged.
            If _city Is Nothing OrElse Not _city.Equals(value) Then
                _city = value
                _settingsChanged = True
                _variantsChanged = True
            End If
        End Set
    End Property

    ' state of the organization
    Private _state As String = String.Empty
    Public Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            ' Same rule as Address, with no check on content or length.
            If _state Is Nothing OrElse Not _state.Equals(value) Then
                _state = value
                _settingsChanged = True
                _variantsChanged = True
            End If
        End Set
    End Property

    ' zip code of the organization
    Private _zipCode As String = String.Empty
    Public Property ZipCode() As String
        Get
            Return _zipCode
        End Get
        Set(ByVal value As String)
            ' Same rule as Address; NameLength and ZipCodeLength are not applied by these setters.
            If _zipCode Is Nothing OrElse Not _zipCode.Equals(value) Then
                _zipCode = value
                _settingsChanged = True
                _variantsChanged = True
            End If
        End Set
    End Property

#End Region

End Class
