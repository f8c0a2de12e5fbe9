Imports mellarex.Configuration
Imports mellarex.Support

''' <summary>
''' Holds the operator's Id and Name, stores them in the "Operator" INI section, and can also load a
''' numeric operator number from the "Tables" section.
''' </summary>
Public Class User
    Inherits BaseClass

    Public Sub New()
        Me.New("Operator")
    End Sub

    Public Sub New(ByVal instanceName As String)
        MyBase.New(instanceName)
        _id = String.Empty
        _name = String.Empty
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

#Region " SETTINGS "

    Private _settingsChanged As Boolean
    Public ReadOnly Property SettingsChanged() As Boolean
        Get
            Return _settingsChanged
        End Get
    End Property

    Private Shared Sub applySectionName(ByVal iniscriber As IniSettings.Scriber)

        iniscriber.SectionName = "Operator"

    End Sub

    Private Const idSettingName As String = "Id"
    Private Const nameSettingName As String = "Name"

    Public Sub ReadSettings(ByVal iniScriber As IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        User.applySectionName(iniScriber)
        ' The current value is the default, so a missing entry keeps it; on a fresh instance that
        ' default is empty, and the Id setter logs a warning instead of assigning.
        iniScriber.DefaultValue = Me._id
        iniScriber.SettingName = idSettingName
        ' Assigning through the property applies the empty-value check and sets both changed flags
        ' when the text differs.
        Me.Id = iniScriber.SettingValue.ToString.Trim

        iniScriber.DefaultValue = Me._name
        iniScriber.SettingName = nameSettingName
        Me.Name = iniScriber.SettingValue.ToString.Trim

        ' Writes back only if the read changed a value; otherwise no write happens.
        Me.WriteSettings(iniScriber)

    End Sub

    Public Sub WriteSettings(ByVal iniScriber As IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' Nothing is written unless Id or Name has changed since the last write.
        If Me._settingsChanged Then
            User.applySectionName(iniScriber)
            iniScriber.SettingName = idSettingName
            iniScriber.SettingValue = Me._id
            iniScriber.SettingName = nameSettingName
            iniScriber.SettingValue = Me._name
            Me._settingsChanged = False
        End If

    End Sub

    ''' <summary>Reads the operator from the data file.</summary>
    Public Function ReadVariants(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Boolean
        If reader Is Nothing Then Throw New ArgumentNullException("reader")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")
        Me._uniqueId = reader.ReadInt64
        Me._name = reader.ReadString.Trim
        Me._id = reader.ReadString.Trim
        Me._variantsChanged = False
        Return True
    End Function

    ''' <summary>Writes the operator to the data file, recording the locations in the file map.</summary>
    Public Sub WriteVariants(ByVal writer As System.IO.BinaryWriter, ByVal isNew As Boolean, ByVal manager As FileManager)
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        If manager Is Nothing Then Throw New ArgumentNullException("manager")
        manager.Header(FileMapLocation.OperatorUniqueId) = writer.BaseStream.Position
        writer.Write(Me._uniqueId)
        manager.Header(FileMapLocation.OperatorName) = writer.BaseStream.Position
        FileManager.Write(writer, Me._name, NameLength)
        manager.Header(FileMapLocation.OperatorId) = writer.BaseStream.Position
        FileManager.Write(writer, Me._id, IdLength)
        Me._variantsChanged = False
    End Sub

    Public Function ReadVariants(ByVal ini As IniSettings.Scriber) As Boolean

        If ini Is Nothing Then Throw New ArgumentNullException("ini")

        ' The operator number comes from the "OpNo" entry in the "Tables" section and defaults to
        ' 1.
        ini.SectionName = "Tables"
        ini.DefaultValue = 1
        ini.SettingName = "OpNo"
        ' The UniqueId setter refuses zero and negative numbers and keeps the previous value.
        Me.UniqueId = Convert.ToInt64(ini.SettingValue, Gopher.CultureInfo)
        ini.SectionName = "Operator"
        ini.DefaultValue = "N/A"
        ini.SettingName = nameSettingName
        Me.Name = ini.SettingValue.ToString.Trim
        ' The Id becomes the decimal text of the operator number, so 7 becomes "7".
        Me.Id = Me.UniqueId.ToString(Gopher.CultureInfo)
        Me._variantsChanged = False
        ' Both flags are cleared even though the setters above set them, so values loaded here are
        ' not written back by WriteSettings; the function returns True on every path that
        ' completes.
        Me._settingsChanged = False

        Return True

    End Function

#End Region

#Region " INFORMATION "

    Private _id As String = String.Empty
    ''' <summary>
    ''' Gets or sets the Operator ID.
    ''' </summary>
    Public Property Id() As String
        Get
            Return Me._id
        End Get
        Set(ByVal Value As String)
            ' Null or empty text is refused with a warning, and the old Id stays.
            If Value Is Nothing OrElse Value.Length = 0 Then
                Me.StatusMessage = "Setting operator ID to empty was averted - check value."
                Gopher.LogShowWarning(Me.StatusMessage)
            ElseIf Not (Me._id.Equals(Value)) Then
                _id = Value
                Me._settingsChanged = True
                Me._variantsChanged = True
            End If
        End Set
    End Property

    Public Const NameLength As Integer = 64
    Public Const IdLength As Integer = 32

    Private _name As String = String.Empty
    ''' <summary>
    ''' Gets or sets the Operator Name.
    ''' </summary>
    Public Property [Name]() As String
        Get
            Return Me._name
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing OrElse Value.Length = 0 Then
                Me.StatusMessage = "Setting operator name to empty was averted - check value."
                Gopher.LogShowWarning(Me.StatusMessage)
            ElseIf Not (Me._name.Equals(Value)) Then
                _name = Value
                Me._settingsChanged = True
                Me._variantsChanged = True
            End If
        End Set
    End Property

    Private _uniqueId As Long
    '''<summary>
    ''' Gets or sets the Unique ID.
    ''' </summary>
    ''' <value>Long</value>
    Public Property UniqueId() As Long
        Get
            Return Me._uniqueId
        End Get
        Set(ByVal Value As Long)
            ' Zero and negative values are refused with a warning, and this setter never touches
            ' any changed flag.
            If Value <= 0 Then
                Me.StatusMessage = "Operator unique ID must be positive."
                Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, Value)
                Gopher.LogShowWarning(Me.StatusMessage)
            ElseIf Not (Me._uniqueId = Value) Then
                _uniqueId = Value
            End If
        End Set
    End Property

    Private _variantsChanged As Boolean
    Public ReadOnly Property VariantsChanged() As Boolean
        Get
            Return _variantsChanged
        End Get
    End Property

#End Region

End Class
