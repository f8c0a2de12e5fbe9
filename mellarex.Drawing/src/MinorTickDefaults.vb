''' <summary>
''' Provides the default values for the Tick properties.
''' </summary>
Public NotInheritable Class MinorTickDefaults

#Region " Construction "

  ''' <summary>
  ''' The private constructor blocks instantiation; all members are Shared.
  ''' </summary>
  Private Sub New()
    'eliminate default constructor
  End Sub

#End Region

#Region " Defaults "

  ''' <summary>
  ''' Shared, so a change here applies to every reader of the minor defaults in the process, not to
  ''' one axis. Setters accept any value.
  ''' </summary>
  Private Shared _autoSpacing As Boolean = True
    ''' <summary>
    ''' Gets or sets the auto-scaling property for the
    ''' minor scale <see cref="Tick">tic marks</see>
    ''' </summary>
    Public Shared Property AutoSpacing() As Boolean
        Get
            Return _autoSpacing
        End Get
    Set(value As Boolean)
      _autoSpacing = Value
    End Set
  End Property

  ''' <summary>
  ''' Starts True, as IsTop does, so by default minor marks are enabled on both sides of an X-type
  ''' axis.
  ''' </summary>
  Private Shared _isBottom As Boolean = True
  ''' <summary>
  ''' Gets or sets the value fore the minor 
  ''' <see cref="Tick">tic mark</see>
  ''' property.
  ''' If this property is true, the minor
  ''' <see cref="Tick">tic marks</see> are on the bottom of an X-Type
  ''' <see cref="Axis"/>, which means that they will be
  ''' drawn below the X-Type
  ''' <see cref="Axis"/>
  ''' </summary>
  Public Shared Property IsBottom() As Boolean
    Get
      Return _isBottom
    End Get
    Set(value As Boolean)
      _isBottom = Value
    End Set
  End Property

  Private Shared _visible As Boolean = True
    ''' <summary>
    ''' Gets or sets the default display property for
    ''' the minor <see cref="Tick">tic marks</see>
    ''' </summary>
    Public Shared Property Visible() As Boolean
        Get
            Return _visible
        End Get
    Set(value As Boolean)
      _visible = Value
    End Set
  End Property

  ''' <summary>
  ''' True by default, as IsInside is, so both directions are enabled unless a caller turns one off.
  ''' </summary>
  Private Shared _isOutside As Boolean = True
  ''' <summary>
  ''' Gets or sets the default <see cref="Tick">tic mark</see> type property.
  ''' This property is true for
  ''' minor outside <see cref="Tick">tic marks</see> pointing
  '''  outwards from the axis
  ''' </summary>
  Public Shared Property IsOutside() As Boolean
    Get
      Return _isOutside
    End Get
    Set(value As Boolean)
      _isOutside = Value
    End Set
  End Property

  ''' <summary>
  ''' Backs IsInside. It is independent of IsOutside, so setting one leaves the other unchanged.
  ''' </summary>
  Private Shared _inside As Boolean = True
  ''' <summary>
  ''' Gets or sets the default <see cref="Tick">tic mark</see> type property.
  ''' This property is true for inside
  ''' <see cref="Tick">tic marks</see> pointing inwards
  '''  to the axis
  ''' </summary>
  Public Shared Property IsInside() As Boolean
    Get
      Return _inside
    End Get
    Set(value As Boolean)
      _inside = Value
    End Set
  End Property

  Private Shared _isTop As Boolean = True
    ''' <summary>
    ''' Gets or sets the value for the top of the 
    ''' <see cref="Axis"/>  
    ''' </summary>
    ''' <value>True if the Ticks are at the top of the Axis</value>
  Public Shared Property IsTop() As Boolean
    Get
      Return _isTop
    End Get
    Set(value As Boolean)
      _isTop = Value
    End Set
  End Property

  ''' <summary>
  ''' Three points, shorter than the five-point major default, so with both defaults in place minor
  ''' marks are the shorter ones.
  ''' </summary>
  Private Shared _length As Single = 3
  ''' <summary>
  ''' Gets or sets the length of the minor <see cref="Tick">tic</see> marks.
  ''' This value is in
  ''' typographic points, and is scaled linearly with the
  ''' <see cref="Pane"/> size.
  ''' </summary>
  Public Shared Property Length() As Single
    Get
      Return _length
    End Get
    Set(value As Single)
      _length = Value
    End Set
  End Property

  ''' <summary>
  ''' Black, the same as the major default. Color is a value type, so the getter returns a copy.
  ''' </summary>
  Private Shared _lineColor As Color = Color.Black
  ''' <summary>
  ''' Gets or sets the default color for the minor
  ''' <see cref="Tick">tic marks</see>.
  ''' Note that this color is not in the <see cref="SeriesGroup.ColorTable">color 
  ''' table</see> for the <see cref="Tick">tic marks</see> and is therefore not
  ''' automatically selected unless you specifically assign a color from the 
  ''' <see cref="SeriesGroup.ColorTable">table</see>.  You can change 
  ''' the entire color table scheme with <see cref="SetColorTable"/>, or you can change
  ''' individual values for the colors in the
  ''' <see cref="SeriesGroup.ColorTable">table</see>
  ''' </summary>
  Public Shared Property LineColor() As Color
    Get
      Return _lineColor
    End Get
    Set(value As Color)
      _lineColor = Value
    End Set
  End Property

  ''' <summary>
  ''' One point, matching the default width for major marks.
  ''' </summary>
  Private Shared _lineWidth As Single = 1
    ''' <summary>
    ''' Gets or sets the default minor <see cref="Tick">tic mark</see> Line Width.  This value is in
    ''' typographic points, and is scaled linearly with the
    ''' <see cref="Pane"/> size.
    ''' </summary>
  Public Shared Property LineWidth() As Single
    Get
      Return _lineWidth
    End Get
    Set(value As Single)
      _lineWidth = Value
    End Set
  End Property

  ''' <summary>
  ''' The same single-precision 0.1 as the major spacing, so the minor and major spacing defaults
  ''' are equal until one of them is changed.
  ''' </summary>
  Private Shared _spacing As Single = 0.1
    ''' <summary>
    ''' Gets or sets the default spacing between minor <see cref="Tick">tic marks</see>.
    ''' default units are user scale units.  However, for
    ''' <see cref="Axis.Type">Date/Time axis types</see>, this value can be
    ''' in months or years.
    ''' </summary>
  Public Shared Property Spacing() As Single
    Get
      Return _spacing
    End Get
    Set(value As Single)
      _spacing = Value
    End Set
  End Property

  ''' <summary>
  ''' Five target spaces, against seven for major marks.
  ''' </summary>
  Private Shared _targetSpacingCount As Integer = 5
    ''' <summary>
    ''' Gets or sets the desired number of spaces between the major
    '''  <see cref="Tick">tic marks</see>.
    ''' This property is used in conjunction with 
    ''' <see cref="TargetSpacingCount"/> to determine the minor tick <see cref="Tick">tic marks</see>
    ''' spacing and step scale.   The value is only used when the 
    ''' corresponding <see cref="AutoSpacing"/> property is true.
    ''' </summary>
    Public Shared Property TargetSpacingCount() As Integer
        Get
            Return _targetSpacingCount
        End Get
    Set(value As Integer)
      _targetSpacingCount = Value
    End Set
  End Property

  ''' <summary>
  ''' The year interval, matching the major default.
  ''' </summary>
  Private Shared _timeIntervalType As JulianDate.IntervalType = JulianDate.IntervalType.Year
    ''' <summary>
    ''' Gets or sets the length in <see cref="JulianDate.IntervalType">interval</see> units that a
    ''' Tick represents, for example 1 year
    ''' </summary>
    ''' <value>Type of the time interval</value>
  Public Shared Property TimeIntervalType() As JulianDate.IntervalType
    Get
      Return _timeIntervalType
    End Get
    Set(value As JulianDate.IntervalType)
      _timeIntervalType = Value
    End Set
  End Property

  ''' <summary>
  ''' Five here, against ten in the major defaults. The setter does not reject zero or negative
  ''' counts.
  ''' </summary>
  Private Shared _TimeSeriesSpacingCount As Integer = 5
  ''' <summary>
  ''' Gets or sets the number of minor Ticks the major Tick will be divided into.
  ''' </summary>
  ''' <remarks>
  ''' This property is used only for selected Ticks of the
  ''' X-axis when using a time series.
  ''' </remarks>
  Public Shared Property TimeSeriesSpacingCount() As Integer
    Get
      Return _TimeSeriesSpacingCount
    End Get
    Set(value As Integer)
      _TimeSeriesSpacingCount = Value
    End Set
  End Property

#End Region

End Class
