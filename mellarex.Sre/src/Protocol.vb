Imports mellarex.Configuration

Partial Public Class Protocol
    Inherits BaseClass

#Region " DECLARATIONS "


    ''' <summary>
    ''' Guards Dispose so that its clean-up runs only once per instance.
    ''' </summary>
    Private disposed As Boolean ' To detect redundant calls  

    ''' <summary>
    ''' Raised by the Number setter on a real change; WriteSettings clears it after saving, and
    ''' ParseLegacyProtocolNumber does not raise it.
    ''' </summary>
    Private _settingsChanged As Boolean
    ''' <summary>
    ''' Name of the setting, within the scriber's current section, under which the protocol is saved
    ''' by member name.
    ''' </summary>
    Private Const protocolSettingName As String = "protocol"
    Private Const NumberLength As Integer = 32
    Private Const NameLength As Integer = 32

    ''' <summary>
    ''' Current protocol; every constructor starts it at SreNoiseTest.
    ''' </summary>
    Private _number As TestProtocol

    ''' <summary>
    ''' Shared by all instances and filled alongside _activatedNames: the protocol at index p is the
    ''' one whose configured name is at index p.
    ''' </summary>
    Private Shared _activatedProtocols As System.Collections.ArrayList
    Private Shared _activatedNames As System.Collections.ArrayList

#End Region

#Region " CONSTRUCTORS "

    Public Sub New()
        Me.New("Protocol")
    End Sub

    Public Sub New(ByVal instanceName As String)
        MyBase.New(instanceName)
        Me._number = TestProtocol.SreNoiseTest
    End Sub

    Public Sub New(ByVal instanceName As String, ByVal number As TestProtocol)
        Me.New(instanceName)
        Me._number = number
    End Sub

#Region " DISPOSE CLASS "

    ''' <summary> 
    ''' Releases the resources of this instance.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Do not re-create Dispose clean-up code here.
            ' Calling Dispose(True) is required in case nested classes create
            ' shared members.
            If Not Me.disposed Then
                If disposing Then
                    ' nullify every shared variable used here 
                    Protocol._activatedProtocols = Nothing
                    ' Dispose also clears the shared protocol list, which affects every other
                    ' instance that reads it.
                    GC.SuppressFinalize(Me)
                End If
                'shared cleanup logic goes here
                Me.disposed = True
            End If
        Finally
            ' invoke the base class dispose method
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#End Region

#Region " METHODS "

    Public Sub ReadSettings(ByVal iniScriber As IniSettings.Scriber)

        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' SRE test protocol
        iniScriber.DefaultValue = Me._number
        iniScriber.SettingName = Protocol.protocolSettingName
        ' The setting is read under the scriber's current section, which this method leaves
        ' unchanged; a missing entry returns the current protocol as its default.
        Dim protocolNamed As String = iniScriber.SettingValue.ToString.Trim
        ' allow for backward compatibility
        If System.Enum.IsDefined(GetType(TestProtocol), protocolNamed) Then
            Me.Number = CType([Enum].Parse(GetType(TestProtocol), protocolNamed, True), TestProtocol)
        Else
            ' Going through the Number setter raises _settingsChanged whenever the value read
            ' differs from the current one.
            Me.Number = TestProtocol.None
        End If
        ' None is never kept: a missing, unknown or None setting ends as SreNoiseTest.
        If Me.Number = TestProtocol.None Then
            Me.Number = TestProtocol.SreNoiseTest
        End If
    End Sub

    Public Sub WriteSettings(ByVal iniScriber As IniSettings.Scriber)
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
        ' Writes only when Number has changed since the last write; the section is whatever the
        ' scriber is already set to.
        If Me._settingsChanged Then
            iniScriber.SettingName = Protocol.protocolSettingName
            iniScriber.SettingValue = Me._number.ToString
            Me._settingsChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Reads legacy variables from the settings.
    ''' </summary>
    Public Function ReadLegacyVariants(ByVal ini As IniSettings.Scriber) As Boolean

        If ini Is Nothing Then Throw New ArgumentNullException("ini")
        Dim protocolNo As Integer

        ' read the Protocol number
        ini.SectionName = "Tables"
        ' A missing ProtocolNo entry reads as 0, which then goes through the legacy parse like any
        ' stored number.
        ini.DefaultValue = Convert.ToInt32(0).ToString(Gopher.CultureInfo)
        ini.SettingName = "ProtocolNo"
        ' The scriber is left on the "Tables" section, so later reads with the same scriber must
        ' set their own section.
        protocolNo = Convert.ToInt32(ini.SettingValue, Gopher.CultureInfo)
        Return Me.ParseLegacyProtocolNumber(protocolNo)

    End Function

    ''' <summary>
    ''' Parses legacy protocol number.
    ''' </summary>
    Public Function ParseLegacyProtocolNumber(ByVal protocolNumber As Integer) As Boolean
        ' Each legacy member maps to the TestProtocol member with the same name; _number is
        ' written directly, so _settingsChanged is not raised and WriteSettings will not save the
        ' new value unless something else changes Number.
        If [Enum].IsDefined(GetType(LegacyTestProtocol), protocolNumber) Then
            Select Case CType(protocolNumber, LegacyTestProtocol)
                Case LegacyTestProtocol.GleTest
                    Me._number = TestProtocol.GleTest
                    Return True
                Case LegacyTestProtocol.GleSreTest
                    Me._number = TestProtocol.GleSreTest
                    Return True
                Case LegacyTestProtocol.GleSreNoiseTest
                    Me._number = TestProtocol.GleSreNoiseTest
                    Return True
                Case LegacyTestProtocol.SreNoiseTest
                    Me._number = TestProtocol.SreNoiseTest
                    Return True
                Case LegacyTestProtocol.None
                    Me._number = TestProtocol.None
                    Return True
                Case LegacyTestProtocol.SreTest
                    Me._number = TestProtocol.SreTest
                    Return True
                ' Reached for a legacy value that is defined but not listed above; it logs a
                ' warning and leaves _number unchanged.
                Case Else
                    Me.StatusMessage = "Unhadled Legacy Protocol number ={0}"
                    Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, protocolNumber)
                    Gopher.LogShowWarning(Me.StatusMessage)
                    Return False
            End Select
        Else
            ' An undefined number also leaves _number unchanged and returns False after showing a
            ' warning.
            Me.StatusMessage = "Legacy Protocol number ={0} not defined."
            Me.StatusMessage = String.Format(Gopher.CultureInfo, Me.StatusMessage, protocolNumber)
            Gopher.LogShowWarning(Me.StatusMessage)
            Return False
        End If

    End Function

    ''' <summary>
    ''' These instance methods apply the shared rules below to the current protocol.
    ''' </summary>
    Public Function MeasuresBias() As Boolean
        Return MeasuresBias(Me._number)
    End Function

    Public Function MeasuresGle() As Boolean
        Return MeasuresGle(Me._number)
    End Function

    Public Function MeasuresGleSre() As Boolean
        Return MeasuresGleSre(Me._number)
    End Function

    Public Function MeasuresNoise() As Boolean
        Return MeasuresNoise(Me._number)
    End Function

    Public Function MeasuresSre() As Boolean
        Return MeasuresSre(Me._number)
    End Function

#End Region

#Region " PROPERTIES "

    Public Overloads Property Number() As TestProtocol
        Get
            Return Me._number
        End Get
        Set(ByVal Value As TestProtocol)
            ' Setting the same protocol again does not mark the settings as changed.
            If Me._number <> Value Then
                Me._number = Value
                Me._settingsChanged = True
            End If
        End Set
    End Property

    Public ReadOnly Property ConfigAbbreviation() As String
        Get
            Return ReadConfigAbbreviation(Me._number)
        End Get
    End Property

    Public ReadOnly Property ConfigName() As String
        Get
            Return ReadConfigName(Me._number)
        End Get
    End Property

    Public ReadOnly Property ConfigTestTitle() As String
        Get
            Return ReadConfigTestTitle(Me._number)
        End Get
    End Property

    Public ReadOnly Property ConfigTestDetails() As String
        Get
            Return ReadConfigTestDetails(Me._number)
        End Get
    End Property

    Public ReadOnly Property ConfigTooltip() As String
        Get
            Return ReadConfigTooltip(Me._number)
        End Get
    End Property

    ''' <summary>
    ''' Selects the test protocol for the specified measurements.
    ''' </summary>
    Public Shared Function SelectProtocol(ByVal sre As Boolean, ByVal gle As Boolean, ByVal bias As Boolean, ByVal noise As Boolean) As TestProtocol
        ' Flags are combined only for the measurements requested; with none requested, protocols
        ' stays at its default of 0.
        Dim protocols As TestProtocols
        If sre Then protocols = TestProtocols.Sre
        If gle Then protocols = protocols Or TestProtocols.Gle
        If bias Then protocols = protocols Or TestProtocols.Bias
        If noise Then protocols = protocols Or TestProtocols.Noise
        Dim value As Integer = Convert.ToInt32(protocols)
        ' The combined flag value is returned only when TestProtocol has a member with exactly
        ' that integer value, so an unsupported combination of measurements yields None.
        If [Enum].IsDefined(GetType(TestProtocol), value) Then
            Return CType(value, TestProtocol)
        Else
            Return TestProtocol.None
        End If
    End Function

    ''' <summary>
    ''' Needs ActivatedNames to have been read first, since that builds the shared list; it returns
    ''' -1 when the protocol is not activated.
    ''' </summary>
    Public Shared Function SelectActiveNameIndex(ByVal protocol As TestProtocol) As Integer
        For p As Integer = 0 To ActivatedNames.Count - 1
            If SelectActiveNameProtocol(p) = protocol Then
                Return p
            End If
        Next p
        Return -1
    End Function

    Public Shared Function SelectActiveNameProtocol(ByVal index As Integer) As TestProtocol
        ' The index is the same one used for ActivatedNames, so a list-box selection index maps
        ' straight back to its protocol.
        Return CType(Protocol._activatedProtocols(index), TestProtocol)
    End Function
    ''' <summary>
    ''' returns a list of activated protocols
    ''' </summary>
    Public Shared ReadOnly Property ActivatedNames() As System.Collections.ArrayList
        Get
            Dim item As TestProtocol
            ' Both lists are built together once, on first access, and the cached names list is
            ' returned after that.
            If Protocol._activatedNames Is Nothing OrElse Protocol._activatedProtocols Is Nothing Then
                Protocol._activatedProtocols = New System.Collections.ArrayList
                Protocol._activatedNames = New System.Collections.ArrayList
                ' Values are added in enum order; the Gle protocols appear only when
                ' Gopher.UsingRemoteSensor is set, the two Sre protocols always appear, and every
                ' other value, None included, is skipped.
                For Each item In [Enum].GetValues(GetType(TestProtocol))
                    Select Case item
                        Case TestProtocol.GleBiasTest, TestProtocol.GleSreNoiseTest
                            If Gopher.UsingRemoteSensor Then
                                Protocol._activatedNames.Add(ReadConfigName(item))
                                Protocol._activatedProtocols.Add(item)
                            End If
                        Case TestProtocol.GleTest, TestProtocol.GleSreTest
                            If Gopher.UsingRemoteSensor Then
                                Protocol._activatedNames.Add(ReadConfigName(item))
                                Protocol._activatedProtocols.Add(item)
                            End If
                        Case TestProtocol.SreTest, TestProtocol.SreNoiseTest
                            Protocol._activatedNames.Add(ReadConfigName(item))
                            Protocol._activatedProtocols.Add(item)
                    End Select
                Next
            End If
            Return Protocol._activatedNames
        End Get
    End Property

#End Region

#Region " SHARED METHODS "

    ''' <summary>
    ''' Reads the test setting from the configuration value.
    ''' </summary>
    Public Shared Function ReadConfigValue(ByVal protocol As TestProtocol, ByVal suffix As String) As String
        ' Each call overwrites Key and DefaultValue on the one shared scriber, so calls must not
        ' interleave. A missing key gives an empty string.
        Gopher.AppConfigScriber.DefaultValue = String.Empty
        ' The key is the member name followed by the suffix, for example SreTest with " Name"
        ' gives "SreTest Name".
        Gopher.AppConfigScriber.Key = protocol.ToString(Gopher.CultureInfo) & suffix
        Return Gopher.AppConfigScriber.Value.ToString
    End Function

    Public Shared Function ReadConfigAbbreviation(ByVal protocol As TestProtocol) As String
        Return ReadConfigValue(protocol, " Abbreviation")
    End Function

    ''' <summary>
    ''' Reads the test setting from the configuration value.
    ''' </summary>
    Public Shared Function ReadConfigName(ByVal protocol As TestProtocol) As String
        Return ReadConfigValue(protocol, " Name")
    End Function

    ''' <summary>
    ''' Reads the test title from the configuration value.
    ''' </summary>
    Public Shared Function ReadConfigTestTitle(ByVal protocol As TestProtocol) As String
        Return ReadConfigValue(protocol, " Title")
    End Function

    ''' <summary>
    ''' Reads the test details.
    ''' </summary>
    Public Shared Function ReadConfigTestDetails(ByVal protocol As TestProtocol) As String
        Return ReadConfigValue(protocol, " Details")
    End Function

    ''' <summary>
    ''' Reads the test tool tip.
    ''' </summary>
    Public Shared Function ReadConfigTooltip(ByVal protocol As TestProtocol) As String
        Return ReadConfigValue(protocol, " Tool Tip")
    End Function

    ''' <summary>
    ''' Only GleBiasTest measures bias.
    ''' </summary>
    Public Shared Function MeasuresBias(ByVal protocol As TestProtocol) As Boolean
        Return protocol = TestProtocol.GleBiasTest
    End Function

    Public Shared Function MeasuresGle(ByVal protocol As TestProtocol) As Boolean
        Select Case protocol
            Case TestProtocol.GleTest, TestProtocol.GleSreNoiseTest, TestProtocol.GleSreTest, TestProtocol.GleBiasTest
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' True only for the two protocols that measure both Gle and Sre.
    ''' </summary>
    Public Shared Function MeasuresGleSre(ByVal protocol As TestProtocol) As Boolean
        Return protocol = TestProtocol.GleSreNoiseTest OrElse _
        protocol = TestProtocol.GleSreTest
    End Function

    Public Shared Function MeasuresNoise(ByVal protocol As TestProtocol) As Boolean
        Return protocol = TestProtocol.GleSreNoiseTest OrElse _
        protocol = TestProtocol.SreNoiseTest
    End Function

    ''' <summary>
    ''' Every protocol that includes an Sre measurement, with or without Gle or noise.
    ''' </summary>
    Public Shared Function MeasuresSre(ByVal protocol As TestProtocol) As Boolean
        Return protocol = TestProtocol.GleSreNoiseTest OrElse _
        protocol = TestProtocol.GleSreTest OrElse _
        protocol = TestProtocol.SreNoiseTest OrElse _
        protocol = TestProtocol.SreTest
    End Function

#End Region

End Class
