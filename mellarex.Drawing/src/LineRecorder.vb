Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Threading

''' <summary>Line Recorder - Windows Forms Custom Control.  </summary>
<Description("Line Recorder - Windows Forms Custom Control")> _
 Public Class LineRecorder

#Region " Public Methods"

  ''' <summary>Play.</summary>
  Public Sub Play()
    If _thread Is Nothing OrElse _thread.ThreadState = ThreadState.Aborted OrElse _thread.ThreadState = ThreadState.Stopped Then
      _thread = New Thread(AddressOf processThread)
      _thread.Start()

    ElseIf _thread.ThreadState = ThreadState.Suspended Then
      _thread.Resume()

    ElseIf _thread.ThreadState = ThreadState.Unstarted Then
      _thread.Start()

    End If

  End Sub

  ''' <summary>Pause.</summary>
  Public Sub Pause()
    If Not _thread Is Nothing Then
      If _thread.ThreadState = ThreadState.Running OrElse _thread.ThreadState = ThreadState.WaitSleepJoin Then
        _thread.Suspend()
      End If
    End If
  End Sub

  ''' <summary>Aborts the thread.</summary>
  Public Sub [Stop]()
    If Not _thread Is Nothing Then
      If (_thread.ThreadState And ThreadState.Suspended) = ThreadState.Suspended Then
        _thread.Resume()
      End If
      _thread.Abort()
      ' Waiting for the thread to end keeps a second Stop, as Dispose makes, from aborting it again
      ' while it is still unwinding.
      _thread.Join()
    End If
  End Sub

#End Region

#Region " Private Methods"

  ''' <summary>Process the thread.</summary>
  Private Sub processThread()
    Do While _thread.ThreadState = ThreadState.Running
      If _mover >= _gridSize - _divisionSize Then
        _mover = 0
      Else
        _mover += _divisionSize
      End If

      SyncLock _amplitudes
      If _amplitudes.Count < Width / _divisionSize Then
        _amplitudes.Add(_amplitude)
      Else
        Dim i As Integer
        For i = 0 To _amplitudes.Count - _divisionSize
          _amplitudes(i) = _amplitudes(i + 1)
        Next i
        _amplitudes(_amplitudes.Count - 1) = _amplitude
      End If
      End SyncLock

      Invalidate()
      Thread.Sleep(_refreshInterval)
    Loop
  End Sub

  Private Sub onDisposeManagedResources()
    Me.Stop()
  End Sub

  ''' <summary>Control's specific instantiation code.</summary>
  Private Function onInstantiate() As Boolean
    SetStyle(ControlStyles.AllPaintingInWmPaint Or _
        ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or _
        ControlStyles.CacheText Or ControlStyles.ResizeRedraw, True)
    UpdateStyles()
    Return True
  End Function

#End Region

#Region " Control Private Members"

  Private _amplitude As Integer = 50
  Private _amplitudes As New ArrayList
  Private Const _divisionSize As Integer = 2
  Private _gridSize As Integer = 12
  Private _instanceName As String = "LineRecorder"
  Private _lowerLimit As Integer = 25
  Private _maximum As Integer = 100
  Private _minimum As Integer
  Private _mover As Integer
  Private _refreshInterval As Integer = 1000
  Private _thread As Thread
  Private _upperLimit As Integer = 75
  Private _useLimits As Boolean

#End Region

#Region " Control Constructor "

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Initialize control.
    Me.onInstantiate()

  End Sub

#End Region

#Region " Control Default Properties"

  ''' <summary>Gets or sets the current amplitude to plot.</summary>
  ''' <remarks>This value must be the one averaged for some period of time.</remarks>
  <Category("Behavior")> _
      <Description("The current amplitude to plot.")> _
      <DefaultValue(50)> _
   Public Property Amplitude() As Integer
    Get
      Return _amplitude
    End Get
    Set(ByVal value As Integer)
      If value > _maximum Then
        _amplitude = _maximum
      ElseIf value < _minimum Then
        _amplitude = _minimum
      Else
        _amplitude = value
      End If
    End Set
  End Property

  ''' <summary>Returns the default control size.</summary>
  Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
    Get
      Return New System.Drawing.Size(200, 100)
    End Get
  End Property

  ''' <summary>Gets or set the grid size in pixels.</summary>
  ''' <remarks>The grid size represents the distance between two grid lines in pixels.  The minimum
  ''' grid size is 2 pixels.  It is recommended that the grid size be an even number.</remarks>
  <Category("Behavior")> _
      <Description("The grid size in pixels.")> _
      <DefaultValue(12)> _
   Public Property GridSize() As Integer
    Get
      Return _gridSize
    End Get
    Set(ByVal value As Integer)
      If value < _divisionSize Then
        value = _divisionSize
      End If
      _gridSize = value
    End Set
  End Property

  ''' <summary>Get the instance name.</summary>
  Public ReadOnly Property InstanceName() As String
    Get
      If _instanceName Is Nothing OrElse _instanceName.Length = 0 Then
        Return MyBase.ToString
      Else
        Return _instanceName
      End If
    End Get
  End Property

  ''' <summary>Gets or sets the lower value of the normal range.</summary>
  ''' <remarks>This value is used to highlight the plot line in case the peak value exceeds or
  ''' falls short of the normal range.</remarks>
  <Category("Behavior")> _
      <Description("The lower value of the normal range.")> _
      <DefaultValue(25)> _
   Public Property LowerLimit() As Integer
    Get
      Return _lowerLimit
    End Get
    Set(ByVal value As Integer)
      If value > _upperLimit Then
        _lowerLimit = _upperLimit
      ElseIf value < _minimum Then
        _lowerLimit = _minimum
      Else
        _lowerLimit = value
      End If
      Me.Invalidate()
    End Set
  End Property

  ''' <summary>Gets or sets the upper bound of the amplitude range.</summary>
  ''' <remarks>This value is used to scale the amplitude values.</remarks>
  <Category("Behavior")> _
      <Description("The upper bound of the amplitude range.")> _
      <DefaultValue(100)> _
   Public Property Maximum() As Integer
    Get
      Return _maximum
    End Get
    Set(ByVal value As Integer)
      If value < _upperLimit Then
        _maximum = _upperLimit
      Else
        _maximum = value
      End If
      Me.Invalidate()
    End Set
  End Property

  ''' <summary>Gets or sets the lower bound of the amplitude range.</summary>
  ''' <remarks>This value is used to scale the amplitude values.</remarks>
  <Category("Behavior")> _
      <Description("The lower bound of the amplitude range.")> _
      <DefaultValue(0)> _
   Public Property Minimum() As Integer
    Get
      Return _minimum
    End Get
    Set(ByVal value As Integer)
      If value > _lowerLimit Then
        _minimum = _lowerLimit
      Else
        _minimum = value
      End If
      Me.Invalidate()
    End Set
  End Property

  ''' <summary>Gets or sets the refreshing interval of the recorder between 1 and 1000 milliseconds.</summary>
  ''' <remarks>This determines how often the screen is refreshed between 1 and 1000 milliseconds.</remarks>
  <Category("Behavior")> _
      <Description("The refreshing interval of the recorder between 1 and 1000 milliseconds.")> _
      <DefaultValue(1000)> _
   Public Property RefreshInterval() As Integer
    Get
      Return _refreshInterval
    End Get
    Set(ByVal value As Integer)
      If value < 1 Then
        value = 1
      ElseIf value > 1000 Then
        value = 1000
      End If
      _refreshInterval = value
    End Set
  End Property

  ''' <summary>Gets or sets the upper value of the normal range.</summary>
  ''' <remarks>This value is used to highlight the plot line in case the peak value exceeds or
  ''' falls short of the normal range.</remarks>
  <Category("Behavior")> _
      <Description("The upper value of the normal range.")> _
      <DefaultValue(75)> _
   Public Property UpperLimit() As Integer
    Get
      Return _upperLimit
    End Get
    Set(ByVal value As Integer)
      If value > _maximum Then
        _upperLimit = _maximum
      ElseIf value < _lowerLimit Then
        _upperLimit = _lowerLimit
      Else
        _upperLimit = value
      End If
      Me.Invalidate()
    End Set
  End Property

  ''' <summary>Gets or sets as True to highlight out of bounds values.</summary>
  ''' <remarks>The plot line is highlighted to show that the average exceeded the normal range.</remarks>
  <Category("Behavior")> _
      <Description("Hold True to highlight out of bounds values.")> _
      <DefaultValue(False)> _
   Public Property UseLimits() As Boolean
    Get
      Return _useLimits
    End Get
    Set(ByVal value As Boolean)
      _useLimits = value
    End Set
  End Property

  ''' <summary>Draw the line.</summary>
  ''' <param name="e"></param>
  Protected Overloads Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(e)
    Dim newValue, oldValue As Integer

    Dim graphic As Graphics = e.Graphics

    ' Draw background grid
    Dim i As Integer, h As Integer = 0
    For i = 1 To Convert.ToInt32(Height / _gridSize)
      h += _gridSize
      graphic.DrawLine(Pens.DarkGreen, 0, h, Width, h)
    Next
    h = -_mover
    For i = 1 To Convert.ToInt32(Width / _gridSize)
      h += _gridSize
      graphic.DrawLine(Pens.DarkGreen, h, 0, h, Height)
    Next

    'Draw Line
    Dim newY As Integer, oldY As Integer
    Dim newX As Integer, oldX As Integer
    Dim amplitudeScale As Double = Height / (_maximum - _minimum)
    Dim linePen As Pen = Pens.Yellow
    newX = Width - _divisionSize * _amplitudes.Count

    If _useLimits AndAlso _maximum > _upperLimit AndAlso _minimum < _lowerLimit Then
      For i = 1 To _amplitudes.Count - 1
        oldX = newX
        newX += _divisionSize

        newValue = Convert.ToInt32(_amplitudes(i), CultureInfo.CurrentCulture)
        oldValue = Convert.ToInt32(_amplitudes(i - 1), CultureInfo.CurrentCulture)

        newY = Convert.ToInt32(amplitudeScale * (_maximum - Convert.ToInt32(_amplitudes(i), CultureInfo.CurrentCulture)))
        oldY = Convert.ToInt32(amplitudeScale * (_maximum - Convert.ToInt32(_amplitudes(i - 1), CultureInfo.CurrentCulture)))

        If newValue > _upperLimit Or newValue < _lowerLimit Then
          linePen = Pens.Red
        Else
          linePen = Pens.Yellow
        End If
        graphic.DrawLine(linePen, newX, newY, oldX, oldY)
      Next
    Else

      For i = 1 To _amplitudes.Count - 1
        newValue = Convert.ToInt32(_amplitudes(i), CultureInfo.CurrentCulture)
        oldValue = Convert.ToInt32(_amplitudes(i - 1), CultureInfo.CurrentCulture)
        oldX = newX
        newX += _divisionSize
        newY = Convert.ToInt32(amplitudeScale * (_maximum - newValue), CultureInfo.CurrentCulture)
        oldY = Convert.ToInt32(amplitudeScale * (_maximum - oldValue), CultureInfo.CurrentCulture)
        graphic.DrawLine(linePen, newX, newY, oldX, oldY)
      Next i

    End If

    'Draw Enclosing Rectangle of the Grid
    System.Windows.Forms.ControlPaint.DrawBorder3D(graphic, 0, 0, Width, Height, Border3DStyle.Sunken)

  End Sub

  Protected Overloads Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaintBackground(pevent)
    If _useLimits AndAlso _maximum > _upperLimit AndAlso _minimum < _lowerLimit Then
      Dim zoneColor As Color = Color.FromArgb(64, Color.White)
      Dim zoneBrush As SolidBrush = New SolidBrush(zoneColor)
      Dim amplitudeScale As Double = Height / (Maximum - Minimum)
      Dim zone As Rectangle = New Rectangle(0, Convert.ToInt32(amplitudeScale * (Maximum - UpperLimit)), Width, Convert.ToInt32(amplitudeScale * (UpperLimit - LowerLimit)))
      Dim g As Graphics = pevent.Graphics
      g.FillRectangle(zoneBrush, zone)
      zoneBrush.Dispose()
    End If
  End Sub

  Protected Overloads Overrides Sub OnResize(ByVal e As System.EventArgs)
    MyBase.OnResize(e)
    SyncLock _amplitudes
    If _amplitudes.Count > Width / _divisionSize Then
      _amplitudes.RemoveRange(0, _amplitudes.Count - Convert.ToInt32(Width / _divisionSize))
    End If
    End SyncLock
  End Sub

#End Region

End Class
