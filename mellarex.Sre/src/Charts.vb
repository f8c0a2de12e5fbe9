Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Includes all charts controls and functionality.
''' </summary>
Public Class Charts
  Inherits BaseClass

#Region " Construction and Destruction "

  Public Sub New()
    Me.New("Charts")
  End Sub

  Public Sub New(ByVal instanceName As String)
    MyBase.New(instanceName)
  End Sub

#Region " IDisposable Support "

  ''' <summary>Private flag to detect redundant calls</summary>
  Private disposed As Boolean

  ''' <summary>Dispose of the object.</summary>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Disposing only drops the list reference; the chart objects it held are not disposed here.
    ' The flag keeps repeat calls from redoing this, while every call still reaches the base.
    Try
      If Not Me.disposed Then
        If disposing Then
          ' release the unmanaged code and non-window resource.
          Me._charts = Nothing
          ' suppress finalization.
          GC.SuppressFinalize(Me)
        End If
        Me.disposed = True
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub


#End Region

#End Region

#Region " Charts "

  ''' <summary>
  ''' Holds the collection of charts.
  ''' </summary>
  Private _charts As ArrayList

  ''' <summary>
  ''' Allocates charts
  ''' </summary>
  Public Sub AllocateCharts()
    ' AndAlso binds tighter than OrElse, so the list is rebuilt when it is missing, when it holds
    ' fewer than two charts, or when it holds fewer than four and LicensedToGle is True. For
    ' example, two charts with the license become four, while a list of four is kept as it is.
    Dim allocate As Boolean = Me._charts Is Nothing OrElse _
        Me._charts.Count < 2 OrElse Me._charts.Count < 4 AndAlso Gopher.Licenser.LicensedToGle
    If allocate Then
      ' Rebuilding starts from a new list, so scope and spectrum always sit at indexes 0 and 1,
      ' and the licensed charts at 2 and 3.
      Me._charts = New ArrayList
      Me._charts.Add(Gopher.ScopeChart)
      Me._charts.Add(Gopher.SpectrumChart)
      If Gopher.Licenser.LicensedToGle Then
        Me._charts.Add(Gopher.GleChart)
        Me._charts.Add(Gopher.DPChart)
      End If
    End If
  End Sub


  ''' <summary>
  ''' Throws ArgumentException when AllocateCharts has not run. An index outside the list raises the
  ''' ArrayList's own out-of-range exception.
  ''' </summary>
  Public Function GetChart(ByVal chartIndex As Integer) As Chart

    If Me._charts Is Nothing Then
      Throw New ArgumentException("Charts not specified.")
    End If

    Return CType(Me._charts(chartIndex), Chart)
  End Function

  Public Sub ReadMetafile(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If
    ' Allocating first lets a read work on a fresh object, and picks up the licensed charts if the
    ' license was gained since the last allocation.
    Me.AllocateCharts()
    Dim i As Integer
    For i = 0 To Me._charts.Count - 1
      Me.GetChart(i).ReadMetafile(iniScriber)
    Next
  End Sub

#Region " Settings "

  ''' <summary>
  '''  Reads all settings that needed to be saved.
  ''' </summary>
  Public Sub ReadSettings(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If
    Me.AllocateCharts()
    Dim i As Integer
    For i = 0 To Me._charts.Count - 1
      Me.GetChart(i).ReadSettings(iniScriber)
    Next
  End Sub


  ''' <summary>
  ''' Returns true if metafile settings were changed.
  ''' </summary>
  Public ReadOnly Property MetafileSettingsChanged() As Boolean
    Get
      Dim changed As Boolean = False
      Dim i As Integer
      For i = 0 To Me._charts.Count - 1
        ' OrElse stops asking once one chart reports a change, so later charts are not queried.
        ' The list is used directly, so AllocateCharts must have run first.
        changed = changed OrElse Me.GetChart(i).MetafileSettingsChanged
      Next
      Return changed
    End Get
  End Property

  ''' <summary>
  ''' Returns true if settings were changed.
  ''' </summary>
  Public ReadOnly Property SettingsChanged() As Boolean
    Get
      Dim changed As Boolean = False
      Dim i As Integer
      For i = 0 To Me._charts.Count - 1
        ' Same short-circuit as MetafileSettingsChanged, and the same need for a prior allocation.
        changed = changed OrElse Me.GetChart(i).SettingsChanged
      Next
      Return changed
    End Get
  End Property

  ''' <summary>
  ''' Writes metafile settings.
  ''' </summary>
  Public Sub WriteMetafile(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If
    Dim i As Integer
    ' Unlike the read methods this does not allocate, so a read or AllocateCharts must come first
    ' or the loop meets a null list.
    For i = 0 To Me._charts.Count - 1
      Me.GetChart(i).WriteMetafile(iniScriber)
    Next
  End Sub

  ''' <summary>
  '''  Writes all settings that needed to be saved.
  ''' </summary>
  Public Sub WriteSettings(ByVal iniScriber As Configuration.IniSettings.Scriber)
    If iniScriber Is Nothing Then
      Throw New ArgumentNullException("iniScriber")
    End If
    Dim i As Integer
    ' Each chart writes its own settings into the same scriber, in list order, and this also needs
    ' the list to be allocated already.
    For i = 0 To Me._charts.Count - 1
      Me.GetChart(i).WriteSettings(iniScriber)
    Next
  End Sub


#End Region

#End Region

End Class
