Imports mellarex.Configuration

''' <summary>
''' Manages the page margins used for printing the results.
''' </summary>
Public Class PrinterManager
    Inherits BaseClass

#Region " CONSTRUCTOR and DESTRUCTOR "

    Public Sub New()
        Me.New("Settings")
    End Sub

    Public Sub New(ByVal instanceName As String)
        MyBase.New(instanceName)
    End Sub

#Region " DISPOSE CLASS "

    ''' <summary>
    ''' Guards Dispose so that its body runs only once.
    ''' </summary>
    Private disposed As Boolean ' To detect redundant calls  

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

#Region " DECLARATIONS and CONSTANTS "

    ''' <summary>
    ''' Setting names within the "Page" section; each holds one margin as a number parsed with
    ''' Gopher.CultureInfo.
    ''' </summary>
    Private Const pageLeftMarginSettingName As String = "Left Margin"
    Private Const pageRightMarginSettingName As String = "Right Margin"
    Private Const pageTopMarginSettingName As String = "Top Margin"
    Private Const pageBottomMarginSettingName As String = "Bottom Margin"

    ''' <summary>
    ''' Raised by the private margin setters on a real change and cleared by WriteSettings.
    ''' </summary>
    Private _settingsChanged As Boolean
    ''' <summary>
    ''' Defaults, presumably in inches since Margins scales them by 100: one inch on every side
    ''' except 0.75 on the left.
    ''' </summary>
    Private _bottom As Single = 1
    Private _left As Single = 0.75
    Private _right As Single = 1
    Private _top As Single = 1

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' False right after ReadSettings, because ReadSettings ends by calling WriteSettings, which
    ''' clears the flag.
    ''' </summary>
    Public ReadOnly Property SettingsChanged() As Boolean
        Get
            Return Me._settingsChanged
        End Get
    End Property

#End Region

#Region "  METHODS "

    Private Shared Sub applyPrinterSectionName(ByVal iniscriber As IniSettings.Scriber)
        iniscriber.SectionName = "System"
    End Sub

    Private Shared Sub applyPageSectionName(ByVal iniscriber As IniSettings.Scriber)
        iniscriber.SectionName = "Page"
    End Sub

    Public Sub ReadSettings(ByVal iniScriber As IniSettings.Scriber)
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
        ' The second call overwrites the section, so the scriber ends up on "Page".
        PrinterManager.applyPrinterSectionName(iniScriber)
        PrinterManager.applyPageSectionName(iniScriber)
        ' Sre Printing margins
        iniScriber.DefaultValue = Me.Left
        iniScriber.SettingName = PrinterManager.pageLeftMarginSettingName
        Me.Left = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)
        iniScriber.DefaultValue = Me.Top
        iniScriber.SettingName = PrinterManager.pageTopMarginSettingName
        Me.Top = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)
        iniScriber.DefaultValue = Me.Right
        iniScriber.SettingName = PrinterManager.pageRightMarginSettingName
        Me.Right = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)
        iniScriber.DefaultValue = Me.Bottom
        iniScriber.SettingName = PrinterManager.pageBottomMarginSettingName
        Me.Bottom = Convert.ToSingle(iniScriber.SettingValue, Gopher.CultureInfo)
        ' Writing straight back saves only the margins whose stored value differed from the one
        ' held before the read.
        Me.WriteSettings(iniScriber)
    End Sub

    Public Sub WriteSettings(ByVal iniScriber As IniSettings.Scriber)
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")
        If Me._settingsChanged Then
            PrinterManager.applyPrinterSectionName(iniScriber)
            PrinterManager.applyPageSectionName(iniScriber)
            ' Save Sre Printing margins
            iniScriber.SettingName = PrinterManager.pageLeftMarginSettingName
            iniScriber.SettingValue = Me._left
            iniScriber.SettingName = PrinterManager.pageTopMarginSettingName
            iniScriber.SettingValue = Me._top
            iniScriber.SettingName = PrinterManager.pageRightMarginSettingName
            iniScriber.SettingValue = Me._right
            iniScriber.SettingName = PrinterManager.pageBottomMarginSettingName
            iniScriber.SettingValue = Me._bottom
            Me._settingsChanged = False
        End If
    End Sub

#End Region

#Region " PROPERTIES "

    Private Property Bottom() As Single
        Get
            Return Me._bottom
        End Get
        Set(ByVal Value As Single)
            If Not Value.Equals(Me._bottom) Then
                Me._bottom = Value
                Me._settingsChanged = True
            End If
        End Set
    End Property

    Private Property Left() As Single
        Get
            Return Me._left
        End Get
        Set(ByVal Value As Single)
            If Not Value.Equals(Me._left) Then
                Me._left = Value
                Me._settingsChanged = True
            End If
        End Set
    End Property

    Private Property Right() As Single
        Get
            Return Me._right
        End Get
        Set(ByVal Value As Single)
            If Not Value.Equals(Me._right) Then
                Me._right = Value
                Me._settingsChanged = True
            End If
        End Set
    End Property

    Private Property Top() As Single
        Get
            Return Me._top
        End Get
        Set(ByVal Value As Single)
            If Not Value.Equals(Me._top) Then
                Me._top = Value
                Me._settingsChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' System.Drawing.Printing.Margins uses hundredths of an inch, so the stored margins are
    ''' multiplied by 100; the 0.75 left default becomes 75.
    ''' </summary>
    Public ReadOnly Property Margins() As System.Drawing.Printing.Margins
        Get
            Return New System.Drawing.Printing.Margins(Convert.ToInt32(100 * Me._left), Convert.ToInt32(100 * Me._right), Convert.ToInt32(100 * Me._top), Convert.ToInt32(100 * Me._bottom))
        End Get
    End Property

#End Region

End Class
