Imports mellarex.Support.IO

''' <summary>
''' The library's shared entry point: it holds the culture, the log event, the file manager with the
''' test and its settings, the licenser, the charts, the units, the printer, the settings and
''' configuration scribers, and the program configuration for devices and simulation.
''' </summary>
''' <remarks>
''' Follows the singleton pattern: the program gets the one instance through GetInstance and
''' disposes of it on closing; all other members are shared.
''' </remarks>
Public Class Gopher
  Inherits BaseClass

#Region " CONSTRUCTION and CLEANUP "

  ''' <summary>Protected so that the program's own gopher can expose these shared members as its own.</summary>
  Protected Sub New()
    MyBase.New("Sre Gopher")
  End Sub

  Private Shared _instance As Gopher
  ''' <summary>Returns the one instance of this class.</summary>
  Public Shared ReadOnly Property GetInstance() As Gopher
    Get
      If _instance Is Nothing Then
        _instance = New Gopher()
      End If
      Return _instance
    End Get
  End Property

  Private disposed As Boolean

  ''' <summary>Releases the shared objects so that a new instance starts afresh.</summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If Not Me.disposed Then
        If disposing Then
          If _sreFileManager IsNot Nothing Then
            _sreFileManager.Dispose()
            _sreFileManager = Nothing
          End If
          For Each chart As Chart In New Chart() {_scopeChart, _spectrumChart, _gleChart, _dpChart}
            If chart IsNot Nothing Then chart.Dispose()
          Next
          _scopeChart = Nothing
          _spectrumChart = Nothing
          _gleChart = Nothing
          _dpChart = Nothing
          If _charts IsNot Nothing Then
            _charts.Dispose()
            _charts = Nothing
          End If
          If _units IsNot Nothing Then
            _units.Dispose()
            _units = Nothing
          End If
          If _printer IsNot Nothing Then
            _printer.Dispose()
            _printer = Nothing
          End If
          If _mySettingsScriber IsNot Nothing Then
            _mySettingsScriber.Dispose()
            _mySettingsScriber = Nothing
          End If
          If _appConfigScriber IsNot Nothing Then
            _appConfigScriber.Dispose()
            _appConfigScriber = Nothing
          End If
          _licenser = Nothing
          _usingDevices = False
          If _instance Is Me Then _instance = Nothing
          GC.SuppressFinalize(Me)
        End If
        Me.disposed = True
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

#End Region

#Region " CULTURE "

  Private Shared _cultureInfo As Globalization.CultureInfo
  ''' <summary>Gets the culture for handling numeric and date values.</summary>
  Public Shared ReadOnly Property CultureInfo() As Globalization.CultureInfo
    Get
      If _cultureInfo Is Nothing Then
        _cultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
      End If
      Return _cultureInfo
    End Get
  End Property

#End Region

#Region " LOG "

  ''' <summary>Raised for each message the library logs or shows.</summary>
  Public Shared Event Log As EventHandler(Of LogEventArgs)

  Private Shared _traceLevelSwitch As TraceSwitch
  ''' <summary>The program's trace level, as the configuration sets the TraceLevel switch.</summary>
  Private Shared ReadOnly Property TraceLevelSwitch() As TraceSwitch
    Get
      If _traceLevelSwitch Is Nothing Then
        _traceLevelSwitch = New TraceSwitch("TraceLevel", "Trace Level Switch")
      End If
      Return _traceLevelSwitch
    End Get
  End Property

  Private Shared Sub onLog(ByVal show As Boolean, ByVal condition As Boolean, ByVal category As Category, ByVal message As String)
    RaiseEvent Log(GetType(Gopher), New LogEventArgs(True, show, condition, category, message))
  End Sub

  ''' <summary>Logs and shows a warning.</summary>
  Public Shared Sub LogShowWarning(ByVal message As String)
    onLog(True, TraceLevelSwitch.TraceWarning, Category.Warning, message)
  End Sub

  ''' <summary>Logs and shows an error.</summary>
  Public Shared Sub LogShowError(ByVal message As String)
    onLog(True, TraceLevelSwitch.TraceError, Category.Error, message)
  End Sub

  ''' <summary>Logs and shows information for the user.</summary>
  Public Shared Sub LogShowInfoUser(ByVal message As String)
    onLog(True, TraceLevelSwitch.TraceInfo, Category.User, message)
  End Sub

  ''' <summary>Logs and shows a detailed message for the user.</summary>
  Public Shared Sub LogShowVerboseUser(ByVal message As String)
    onLog(True, TraceLevelSwitch.TraceVerbose, Category.User, message)
  End Sub

  ''' <summary>Logs information for the user.</summary>
  Public Shared Sub LogInfoUser(ByVal message As String)
    onLog(False, TraceLevelSwitch.TraceInfo, Category.User, message)
  End Sub

  ''' <summary>Logs a detailed message for the user.</summary>
  Public Shared Sub LogVerboseUser(ByVal message As String)
    onLog(False, TraceLevelSwitch.TraceVerbose, Category.User, message)
  End Sub

  ''' <summary>Logs a warning at the information level.</summary>
  Public Shared Sub LogInfoWarning(ByVal message As String)
    onLog(False, TraceLevelSwitch.TraceInfo, Category.Warning, message)
  End Sub

#End Region

#Region " FILE MANAGER, TEST AND SETTINGS "

  Private Shared _sreFileManager As FileManager
  ''' <summary>Gets the file manager, which owns the test, the header and the settings.</summary>
  Public Shared ReadOnly Property SreFileManager() As FileManager
    Get
      If _sreFileManager Is Nothing Then
        _sreFileManager = New FileManager()
      End If
      Return _sreFileManager
    End Get
  End Property

  Public Shared ReadOnly Property Test() As Test
    Get
      Return SreFileManager.Test
    End Get
  End Property

  Public Shared ReadOnly Property Header() As DataFileHeader
    Get
      Return SreFileManager.Header
    End Get
  End Property

  Public Shared ReadOnly Property Station() As Station
    Get
      Return SreFileManager.Station
    End Get
  End Property

  Public Shared ReadOnly Property Organization() As Organization
    Get
      Return SreFileManager.Organization
    End Get
  End Property

  Public Shared ReadOnly Property Meter() As Meter
    Get
      Return SreFileManager.Meter
    End Get
  End Property

  Public Shared ReadOnly Property User() As User
    Get
      Return SreFileManager.User
    End Get
  End Property

  Private Shared _mySettingsScriber As mellarex.Configuration.IniSettings.Scriber
  ''' <summary>Gets the scriber of the program settings file, FileManager.SettingsFilePathName.</summary>
  Public Shared ReadOnly Property MySettingsScriber() As mellarex.Configuration.IniSettings.Scriber
    Get
      If _mySettingsScriber Is Nothing Then
        _mySettingsScriber = New mellarex.Configuration.IniSettings.Scriber(FileManager.SettingsFilePathName)
      End If
      Return _mySettingsScriber
    End Get
  End Property

  ''' <summary>The extension of the program configuration file, beside the executable.</summary>
  Public Const AppConfigFileExtension As String = ".preferences"

  Private Shared _appConfigScriber As mellarex.Configuration.UserPreferences.Scriber
  ''' <summary>
  ''' Gets the scriber of the program configuration (board name, devices, simulation, sensor
  ''' channels, simulated input). Its file is the executable path with the extension
  ''' <see cref="AppConfigFileExtension"/>, in SOAP format; a missing file or key gives the default.
  ''' </summary>
  Public Shared ReadOnly Property AppConfigScriber() As mellarex.Configuration.UserPreferences.Scriber
    Get
      If _appConfigScriber Is Nothing Then
        _appConfigScriber = New mellarex.Configuration.UserPreferences.Scriber( _
            mellarex.Support.Product.Config.FilePathName(AppConfigFileExtension))
        _appConfigScriber.UseSoap = True
        _appConfigScriber.ReadAll()
      End If
      Return _appConfigScriber
    End Get
  End Property

  ''' <summary>Reads a Boolean configuration value.</summary>
  Private Shared Function configBoolean(ByVal key As String, ByVal defaultValue As Boolean) As Boolean
    AppConfigScriber.DefaultValue = defaultValue
    AppConfigScriber.Key = key
    Return Convert.ToBoolean(AppConfigScriber.Value, CultureInfo)
  End Function

#End Region

#Region " LICENSE, UNITS, PRINTER "

  Private Shared _licenser As LicenseManager
  Public Shared ReadOnly Property Licenser() As LicenseManager
    Get
      If _licenser Is Nothing Then
        _licenser = New LicenseManager()
      End If
      Return _licenser
    End Get
  End Property

  Private Shared _units As UnitsManager
  Public Shared ReadOnly Property Units() As UnitsManager
    Get
      If _units Is Nothing Then
        _units = New UnitsManager()
      End If
      Return _units
    End Get
  End Property

  Private Shared _printer As PrinterManager
  Public Shared ReadOnly Property Printer() As PrinterManager
    Get
      If _printer Is Nothing Then
        _printer = New PrinterManager()
      End If
      Return _printer
    End Get
  End Property

#End Region

#Region " CHARTS "

  Private Shared _charts As Charts
  Public Shared ReadOnly Property Charts() As Charts
    Get
      If _charts Is Nothing Then
        _charts = New Charts()
      End If
      Return _charts
    End Get
  End Property

  Private Shared Function newChart(ByVal instanceName As String, ByVal kind As ChartKind) As Chart
    Dim chart As New Chart(instanceName)
    chart.Kind = kind
    Return chart
  End Function

  Private Shared _scopeChart As Chart
  Public Shared ReadOnly Property ScopeChart() As Chart
    Get
      If _scopeChart Is Nothing Then _scopeChart = newChart("Scope Chart", ChartKind.Scope)
      Return _scopeChart
    End Get
  End Property

  Private Shared _spectrumChart As Chart
  Public Shared ReadOnly Property SpectrumChart() As Chart
    Get
      If _spectrumChart Is Nothing Then _spectrumChart = newChart("Spectrum Chart", ChartKind.Spectrum)
      Return _spectrumChart
    End Get
  End Property

  Private Shared _gleChart As Chart
  Public Shared ReadOnly Property GleChart() As Chart
    Get
      If _gleChart Is Nothing Then _gleChart = newChart("GLE Chart", ChartKind.Gle)
      Return _gleChart
    End Get
  End Property

  Private Shared _dpChart As Chart
  Public Shared ReadOnly Property DPChart() As Chart
    Get
      If _dpChart Is Nothing Then _dpChart = newChart("DP Chart", ChartKind.DP)
      Return _dpChart
    End Get
  End Property

  ''' <summary>Sets the DP chart to span the test duration and the direct sensor's pressure span.</summary>
  Public Shared Sub UpdateDPChartScale()
    DPChart.AbscissaMax = New mellarex.Drawing.AutoValueR(Test.Duration, DPChart.AbscissaMax.AutoScale)
    DPChart.OrdinateMax = New mellarex.Drawing.AutoValueR(Test.DirectMountSensor.UserHighPressure, DPChart.OrdinateMax.AutoScale)
  End Sub

  ''' <summary>Sets the GLE chart to span the test duration.</summary>
  Public Shared Sub UpdateGleChartScale()
    GleChart.AbscissaMax = New mellarex.Drawing.AutoValueR(Test.Duration, GleChart.AbscissaMax.AutoScale)
  End Sub

#End Region

#Region " PROGRAM CONFIGURATION AND MODE "

  ''' <summary>
  ''' True if the station is configured with a remote mount sensor ("Using Remote Sensor", default
  ''' False) and licensed for GLE.
  ''' </summary>
  Public Shared ReadOnly Property UsingRemoteSensor() As Boolean
    Get
      Return configBoolean("Using Remote Sensor", False) AndAlso Licenser.LicensedToGle
    End Get
  End Property

  ''' <summary>The title of the measurements the program makes.</summary>
  Public Shared ReadOnly Property SrePlusGleTitle() As String
    Get
      If UsingRemoteSensor Then
        Return "SRE + GLE"
      Else
        Return "SRE"
      End If
    End Get
  End Property

  ''' <summary>The main window caption: the title, the test state and the active file.</summary>
  Public Shared ReadOnly Property MainCaption() As String
    Get
      Dim caption As String = String.Format(CultureInfo, "{0} - {1}", SrePlusGleTitle, Test.CurrentState.Name)
      If Not String.IsNullOrEmpty(SreFileManager.ActiveFileTitle) Then
        caption = String.Format(CultureInfo, "{0} - {1}", caption, SreFileManager.ActiveFileTitle)
      End If
      Return caption
    End Get
  End Property

  Private Shared _acquisitionSignal As AcquisitionSignal
  ''' <summary>Gets or sets the command sent to the acquisition.</summary>
  Public Shared Property AcquisitionSignal() As AcquisitionSignal
    Get
      Return _acquisitionSignal
    End Get
    Set(ByVal value As AcquisitionSignal)
      _acquisitionSignal = value
    End Set
  End Property

  ''' <summary>True if the program is configured to use the devices ("Use Devices", default True).</summary>
  Public Shared ReadOnly Property UseDevices() As Boolean
    Get
      Return configBoolean("Use Devices", True)
    End Get
  End Property

  Private Shared _usingDevices As Boolean
  ''' <summary>
  ''' True once <see cref="CanUseDevices"/> found the devices configured, the hardware present and
  ''' connected and the licence authenticated.
  ''' </summary>
  Public Shared ReadOnly Property UsingDevices() As Boolean
    Get
      Return _usingDevices
    End Get
  End Property

  ''' <summary>
  ''' Checks, in order, that the devices are configured, the hardware exists, the board is connected
  ''' and the licence authenticates; returns and keeps the result as <see cref="UsingDevices"/>.
  ''' </summary>
  Public Shared ReadOnly Property CanUseDevices() As Boolean
    Get
      _usingDevices = UseDevices AndAlso LicenseManager.HardwareExists AndAlso _
                      Licenser.IsConnected AndAlso Licenser.Authenticated
      Return _usingDevices
    End Get
  End Property

  ''' <summary>
  ''' True if the program is configured for simulation ("Using Simulation", default True) and is
  ''' not using the devices.
  ''' </summary>
  Public Shared ReadOnly Property UsingSimulation() As Boolean
    Get
      Return Not _usingDevices AndAlso configBoolean("Using Simulation", True)
    End Get
  End Property

#End Region

#Region " TEXT "

  ''' <summary>The characters a file name can't hold.</summary>
  Private Const illegalFileCharacters As String = "/\:*?""<>|"

  ''' <summary>Returns True if the value holds characters a file name can't hold.</summary>
  Public Shared Function IncludesIllegalFileCharacters(ByVal value As String) As Boolean
    If value Is Nothing Then Return False
    Return value.IndexOfAny(illegalFileCharacters.ToCharArray()) >= 0 OrElse _
           value.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0
  End Function

  ''' <summary>Returns True if the text contains the value, ignoring case.</summary>
  Public Shared Function Contained(ByVal value As String, ByVal text As String) As Boolean
    If String.IsNullOrEmpty(value) OrElse text Is Nothing Then Return False
    Return text.IndexOf(value, StringComparison.OrdinalIgnoreCase) >= 0
  End Function

#End Region

End Class
