Imports System.ComponentModel

''' <summary>
''' Holds a metering station's number, name, two location lines and gas price, and moves them
''' between these properties and the "Station" section of an ini file through a Scriber whose
''' SectionName, SettingName and DefaultValue are set before each SettingValue read or write.
''' Every setter checks its value and, on a real change, raises the change flags that the write
''' methods consult. ReadSettings reads the gas price first through ReadMetafile, then the text
''' settings, and ends with WriteSettings, which writes back only when a value changed.
''' ReadVariants instead loads values from an ini file with a different layout and then clears the
''' settings flags.
''' </summary>
Public Class Station
  Inherits BaseClass

#Region " CONSTRUCTION and CLEANUP "

  ''' <summary>
  ''' Uses "Station" as the instance name passed to the base class.
  ''' </summary>
  Public Sub New()
    Me.New("Station")
  End Sub

  Public Sub New(ByVal instanceName As String)
    MyBase.New(instanceName)
  End Sub

  ''' <summary> True to dispose the class for which this is a base class. </summary>
  Private disposed As Boolean

  ''' <summary>Disposes of the resources (other than memory) used by the class.</summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The disposed flag turns repeated calls into no-ops here, while the Finally block still
    ' passes every call, even a repeated or failing one, on to the base class.
    Try
      If Not Me.disposed Then
        If disposing Then
          System.GC.SuppressFinalize(Me)
        End If
        Me.disposed = True
      End If
    Finally
      ' Invoke the base class dispose method
      MyBase.Dispose(disposing)
    End Try
  End Sub

#End Region

#Region " SETTINGS "

  ''' <summary>
  ''' Set by an accepted gas price change, and cleared after ReadMetafile or WriteMetafile reads
  ''' or writes the price.
  ''' </summary>
  Private _metafileSettingsChanged As Boolean
  ''' <summary>Returns True if meta file settings changed.</summary>
  Public ReadOnly Property MetafileSettingsChanged() As Boolean
    Get
      Return _metafileSettingsChanged
    End Get
  End Property

  ''' <summary>
  ''' Set by any setter that accepts a changed value; WriteSettings writes only while it is True
  ''' and then clears it.
  ''' </summary>
  Private _settingsChanged As Boolean
  ''' <summary>Returns True if Settings changed.</summary>
  Public ReadOnly Property SettingsChanged() As Boolean
    Get
      Return _settingsChanged
    End Get
  End Property

  ''' <summary>
  ''' All station settings live in the "Station" section, so each read or write path calls this
  ''' before naming a setting, because an earlier call may have left the scriber on another
  ''' section.
  ''' </summary>
  Private Shared Sub applySectionName(ByVal iniscriber As mellarex.Configuration.IniSettings.Scriber)
    iniscriber.SectionName = "Station"
  End Sub

  Private Const gasPriceSettingName As String = "Price Of Gas"
  ''' <summary>Reads the MetaFile settings from the ini file.
  '''   </summary>
  Public Sub ReadMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    applySectionName(iniScriber)

    ' The current price is the default, so a missing setting keeps 13.11 on a new object; a
    ' stored value of zero or less is refused by the GasPrice setter, which keeps the old price
    ' and logs a warning.
    iniScriber.DefaultValue = Me._gasPrice
    iniScriber.SettingName = gasPriceSettingName
    Me.GasPrice = Convert.ToDecimal(iniScriber.SettingValue, Gopher.CultureInfo)

    ' Only the metafile flag is cleared; if the read changed the price, SettingsChanged stays
    ' True, so a following WriteSettings still saves it.
    Me._metafileSettingsChanged = False

  End Sub

  Private Const numberSettingName As String = "Number"
  Private Const nameSettingName As String = "Name"
  Private Const locationOneSettingName As String = "Location One"
  Private Const locationTwoSettingName As String = "Location Two"

  ''' <summary>Reads the Session settings from the ini file.
  '''   </summary>
  Public Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    ' Reading the price first lets a price change raise SettingsChanged before the write at the
    ' end of this method.
    Me.ReadMetafile(iniScriber)

    applySectionName(iniScriber)

    ' Each setting defaults to the current value, so a missing key leaves the property
    ' unchanged; for Name and Number an empty stored or default value is refused by the setter
    ' with a warning.
    iniScriber.DefaultValue = Me._number
    iniScriber.SettingName = numberSettingName
    Me.Number = iniScriber.SettingValue.ToString.Trim

    iniScriber.DefaultValue = Me._name
    iniScriber.SettingName = nameSettingName
    Me.Name = iniScriber.SettingValue.ToString.Trim

    iniScriber.DefaultValue = Me._locationOne
    iniScriber.SettingName = locationOneSettingName
    Me.LocationOne = iniScriber.SettingValue.ToString.Trim

    iniScriber.DefaultValue = Me._locationTwo
    iniScriber.SettingName = locationTwoSettingName
    Me.LocationTwo = iniScriber.SettingValue.ToString.Trim

    ' Writes back only when something changed; if every stored value matched the current ones,
    ' nothing is written.
    Me.WriteSettings(iniScriber)

  End Sub

  ''' <summary>Writes to the ini file the default data.
  '''   <para>This shold be new ini file.</para>
  '''   </summary>
  Public Sub WriteMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

    applySectionName(iniScriber)

    iniScriber.SettingName = gasPriceSettingName
    ' Writes the current price whatever the flags say, then clears the metafile flag.
    iniScriber.SettingValue = Me._gasPrice

    Me._metafileSettingsChanged = False

  End Sub

  ''' <summary>Writes the current Session setting.
  '''   </summary>
  Public Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
    ' Nothing is written unless a setter has accepted a change since the last read or write.
    If Me._settingsChanged Then

      ' WriteMetafile also clears MetafileSettingsChanged, so both flags end False after a full
      ' write.
      Me.WriteMetafile(iniScriber)

      applySectionName(iniScriber)

      iniScriber.SettingName = numberSettingName
      iniScriber.SettingValue = Me._number

      iniScriber.SettingName = nameSettingName
      iniScriber.SettingValue = Me._name

      iniScriber.SettingName = locationOneSettingName
      iniScriber.SettingValue = Me._locationOne

      iniScriber.SettingName = locationTwoSettingName
      iniScriber.SettingValue = Me._locationTwo

      Me._settingsChanged = False

    Else
      ' Both branches leave the scriber on the "Station" section, so callers find the same
      ' section selected afterwards.
      applySectionName(iniScriber)
    End If
  End Sub

  Private Const stationFolderTitleFormat As String = "station-{0}"
  ''' <summary>Returns the folder title for the station.
  '''   </summary>
  Public ReadOnly Property FolderTitle() As String
    Get
      ' A number of "A12" gives "station-A12"; the Number setter's check for illegal file
      ' characters keeps the title usable as a folder name.
      Return String.Format(Gopher.CultureInfo, stationFolderTitleFormat, Me._number)
    End Get
  End Property

  ''' <summary>
  ''' Loads station values from an ini file that keeps Name, Location and Number under "Station"
  ''' and the price as Price under "Session". It always returns True.
  ''' </summary>
  ''' <summary>Reads the station from the data file.</summary>
  Public Function ReadVariants(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Boolean
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    Me._number = reader.ReadString.Trim
    Me._name = reader.ReadString.Trim
    Me._locationOne = reader.ReadString.Trim
    Me._locationTwo = reader.ReadString.Trim
    Me._gasPrice = reader.ReadDecimal
    Me._variantsChanged = False
    Return True
  End Function

  ''' <summary>Writes the station to the data file, recording the locations in the file map.</summary>
  Public Sub WriteVariants(ByVal writer As System.IO.BinaryWriter, ByVal manager As FileManager)
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    manager.Header(FileMapLocation.StationNumber) = writer.BaseStream.Position
    FileManager.Write(writer, Me._number, NumberLength)
    manager.Header(FileMapLocation.StationName) = writer.BaseStream.Position
    FileManager.Write(writer, Me._name, LocationLength)
    manager.Header(FileMapLocation.StationLocationOne) = writer.BaseStream.Position
    FileManager.Write(writer, Me._locationOne, LocationLength)
    manager.Header(FileMapLocation.StationLocationTwo) = writer.BaseStream.Position
    FileManager.Write(writer, Me._locationTwo, LocationLength)
    manager.Header(FileMapLocation.StationGasPrice) = writer.BaseStream.Position
    writer.Write(Me._gasPrice)
    Me._variantsChanged = False
  End Sub

  Public Function ReadVariants(ByVal ini As mellarex.Configuration.IniSettings.Scriber) As Boolean
    If ini Is Nothing Then Throw New ArgumentNullException("ini")
    ini.SectionName = "Tables"
    ini.DefaultValue = "1"
    ini.SettingName = "StationNo"
    ' get the tables number
    ini.SettingValue.ToString()
    ini.SectionName = "Station"
    ' The "N/A" defaults are not empty, so the Name and Number setters accept them when a key is
    ' missing.
    ini.DefaultValue = "N/A"
    ini.SettingName = nameSettingName
    Me.Name = ini.SettingValue.ToString().Trim
    ini.DefaultValue = "N/A"
    ini.SettingName = "Location"
    Me.LocationOne = ini.SettingValue.ToString().Trim
    ' This layout holds a single location, so the second line is set to "N/A".
    Me.LocationTwo = "N/A"
    ini.DefaultValue = "N/A"
    ini.SettingName = numberSettingName
    Me.Number = ini.SettingValue.ToString().Trim

    ini.SectionName = "Session"
    ' The price defaults to the current value, 13.11 on a new object.
    ini.DefaultValue = _gasPrice
    ini.SettingName = "Price"
    Me.GasPrice = Convert.ToDecimal(ini.SettingValue, Gopher.CultureInfo)

    ' Both flags are cleared so the values just loaded do not count as pending changes, while
    ' MetafileSettingsChanged keeps whatever the price setter left.
    Me._variantsChanged = False
    Me._settingsChanged = False

    Return True

  End Function

#End Region

#Region " GAS VOLUME PRICE "

  ''' <summary>
  ''' Starting price, used as the default when no price is stored.
  ''' </summary>
  Private _gasPrice As Decimal = 13.11D

  ''' <summary>Holds the format for the gas price caption.</summary>
  Private Const gasPriceCaptionFormat As String = "$0.00"

  Public ReadOnly Property GasPriceCaption() As String
    Get
      ' A price of 13.11 gives "$13.11"; the dollar sign is a literal in the custom format.
      Return Me._gasPrice.ToString(gasPriceCaptionFormat, Gopher.CultureInfo)
    End Get
  End Property

  ''' <summary>Holds the text format for the gas price text.</summary>
  Private Const gasPriceTextFormat As String = "0.00"

  Public ReadOnly Property GasPriceText() As String
    Get
      ' The same value without the currency sign, for example "13.11".
      Return Me._gasPrice.ToString(gasPriceTextFormat, Gopher.CultureInfo)
    End Get
  End Property

  Public Property GasPrice() As Decimal
    Get
      Return Me._gasPrice
    End Get
    Set(ByVal value As Decimal)

      ' Changes of 0.01 or less count as no change: from 13.11, setting 13.115 (difference
      ' 0.005) is ignored, while 13.20 (difference 0.09) is stored and raises all three change
      ' flags.
      Dim fct As Single = 0.01F

      ' Zero or negative prices are refused; the old price stays and a warning is logged.
      If value <= 0 Then
        Me.StatusMessage = "Gas price of {0} is out of range -- must be positive."
        Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, value)
        Gopher.LogShowWarning(Me.StatusMessage)
      ElseIf Convert.ToSingle(Math.Abs(Me._gasPrice - value)) > fct Then
        Me._gasPrice = value
        Me._metafileSettingsChanged = True
        Me._settingsChanged = True
        Me._variantsChanged = True
      End If

    End Set
  End Property

  Public Const LocationLength As Integer = 64

  Private _locationOne As String = String.Empty

  Public Property LocationOne() As String
    Get
      Return Me._locationOne
    End Get
    Set(ByVal value As String)
      ' Unlike Name and Number, empty values are accepted here; only a value that differs from
      ' the current one raises the change flags.
      If Me._locationOne Is Nothing OrElse Not Me._locationOne.Equals(value) Then
        Me._locationOne = value
        Me._settingsChanged = True
        Me._variantsChanged = True
      End If
    End Set
  End Property

  Private _locationTwo As String = String.Empty

  Public Property LocationTwo() As String
    Get
      Return Me._locationTwo
    End Get
    Set(ByVal value As String)
      If Me._locationTwo Is Nothing OrElse Not Me._locationTwo.Equals(value) Then
        Me._locationTwo = value
        Me._settingsChanged = True
        Me._variantsChanged = True
      End If
    End Set
  End Property

  Private _name As String = String.Empty

  Public Property Name() As String
    Get
      Return Me._name
    End Get
    Set(ByVal value As String)
      ' An empty or null name is refused with a warning, and the current name is kept.
      If value Is Nothing OrElse value.Length = 0 Then
        Me.StatusMessage = "Setting station name to empty was averted - check value."
        Gopher.LogShowWarning(Me.StatusMessage)
      ElseIf Me._name Is Nothing OrElse Not Me._name.Equals(value) Then
        Me._name = value
        Me._settingsChanged = True
        Me._variantsChanged = True
      End If
    End Set
  End Property

  Public Const NumberLength As Integer = 32
  Private _number As String = String.Empty

  '''<summary>Gets or sets the station number.  For a new test location, set the number to an alphanumeric
  ''' value other than Empty or Null.  The number is used to define a directory path.  To ensure 
  ''' a valid directory path, the string must exclude characters such as ", &lt;, *, ?, |, \, :.
  ''' When setting the number, all characters must be valid as stipulated above.
  '''   </summary>
  '''  <example>
  ''' <code> 
  ''' ' Set a new location number
  ''' Me.station.number = newStationNumber
  ''' 
  ''' ' Read an existing location number from file
  ''' newStationNumber = Me.station.number
  ''' ' newStationNumber should not be null.
  ''' </code>
  ''' </example>
  Public Property Number() As String
    Get
      Return Me._number
    End Get
    Set(ByVal value As String)
      ' The checks run in order: empty, then unchanged, then illegal file characters; only a
      ' new, non-empty value that passes Gopher.IncludesIllegalFileCharacters is stored and
      ' raises the flags.
      If value Is Nothing OrElse value.Length = 0 Then
        Me.StatusMessage = "Setting station number to empty was averted - check value."
        Gopher.LogShowWarning(Me.StatusMessage)
      ElseIf Me._number Is Nothing OrElse Not Me._number.Equals(value) Then
        If Gopher.IncludesIllegalFileCharacters(value) Then
          Me.StatusMessage = String.Format(Gopher.CultureInfo, "Station number must not include the '{0}' characters", "/\:*?""<>|")
          Gopher.LogShowWarning(Me.StatusMessage)
        Else
          Me._number = value
          Me._settingsChanged = True
          Me._variantsChanged = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Set by every accepted setter change; only ReadVariants clears it.
  ''' </summary>
  Private _variantsChanged As Boolean
  Public ReadOnly Property VariantsChanged() As Boolean
    Get
      Return Me._variantsChanged
    End Get
  End Property

#End Region

End Class
