''' <summary>
''' Provides the default values for the Tick properties.
''' </summary>
Public NotInheritable Class MajorTickDefaults

#Region " Construction "

  ''' <summary>
  ''' Private, so no instance can be created and the defaults are reached only through the shared
  ''' properties.
  ''' </summary>
  Private Sub New()
    'eliminate default constructor
  End Sub

#End Region

#Region " Defaults "

  ''' <summary>
  ''' Every field here is Shared, so a change through any setter is seen by every later reader in
  ''' the process. No setter validates its value or takes a lock.
  ''' </summary>
  Private Shared _autoSpacing As Boolean = True
    ''' <summary>
    ''' Gets or sets the default auto-scaling property for the
    ''' major <see cref="Tick">tic marks</see>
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
  ''' Both IsBottom and IsTop start True, so by default major marks are enabled on both sides of an
  ''' X-type axis.
  ''' </summary>
  Private Shared _isBottom As Boolean = True
  ''' <summary>
  ''' Gets or sets the default <see cref="Tick">tic mark</see>
  ''' property.
  '''  If this property is true, the major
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
    ''' the major <see cref="Tick">tic marks</see>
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
  ''' Starts True, and so does IsInside, so marks are enabled both outside and inside the axis line.
  ''' The two flags are independent, and setting one never clears the other.
  ''' </summary>
  Private Shared _isOutside As Boolean = True
  ''' <summary>
  ''' Gets or sets the default <see cref="Tick">tic mark</see> type property.
  ''' This property is true for
  ''' normal outside <see cref="Tick">tic marks</see> pointing
  ''' outwards from the axis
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
  ''' Backs IsInside. It is a plain stored flag with no link to the outside flag above.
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
  ''' Gets or sets the default <see cref="Tick">tic mark</see>
  ''' property.
  ''' If this property is true, the major
  ''' <see cref="Tick">tic marks</see> are on the top of an X-Type
  ''' <see cref="Axis"/>, which means that they will be
  ''' drawn above the X-Type
  ''' <see cref="Axis"/>
  ''' </summary>
  Public Shared Property IsTop() As Boolean
    Get
      Return _isTop
    End Get
    Set(value As Boolean)
      _isTop = Value
    End Set
  End Property

  ''' <summary>
  ''' Five points for major marks, against three for minor marks, so major marks stay the longer of
  ''' the two unless a caller changes either default.
  ''' </summary>
  Private Shared _length As Single = 5
    ''' <summary>
    ''' Gets or sets the Default <see cref="Tick">tic mark</see> Length.  This value is in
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
  ''' Line width in points. Zero or a negative value is stored unchanged.
  ''' </summary>
  Private Shared _lineWidth As Single = 1
    ''' <summary>
    ''' Gets or sets the default <see cref="Tick">tic mark</see> Line Width.  This value is in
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
  ''' Color is a structure, so the getter hands back a copy, and changing that copy leaves this
  ''' default as it was.
  ''' </summary>
  Private Shared _lineColor As Color = Color.Black
  ''' <summary>
  ''' Gets or sets the default color for the <see cref="Tick">tic marks</see>.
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
  ''' The literal 0.1 is stored as a Single, so the value held is the nearest single-precision
  ''' number rather than exactly one tenth.
  ''' </summary>
  Private Shared _spacing As Single = 0.1
    ''' <summary>
    ''' Gets or sets the default spacing between major <see cref="Tick">tic marks</see>.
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
  ''' Seven target spaces for major marks, against five for minor marks.
  ''' </summary>
  Private Shared _targetSpacingCount As Integer = 7
  ''' <summary>
  ''' Gets or sets the desired number of spaces between the major
  '''  <see cref="Tick">tic marks</see> 
  ''' This property is used in conjunction with 
  ''' <see cref="TargetSpacingCount"/> to determine the major tick <see cref="Tick">tic marks</see>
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
  ''' Starts at the year interval, the same as the minor tick default.
  ''' </summary>
  Private Shared _timeIntervalType As JulianDate.IntervalType = JulianDate.IntervalType.Year
  ''' <summary>
  ''' Gets or sets the length in <see cref="JulianDate.IntervalType">interval</see> units that a
  ''' tick represents, for example 1 year.
  ''' </summary>
  Public Shared Property TimeIntervalType() As JulianDate.IntervalType
    Get
      Return _timeIntervalType
    End Get
    Set(value As JulianDate.IntervalType)
      _timeIntervalType = Value
    End Set
  End Property

  ''' <summary>
  ''' Ten for major marks, against five in MinorTickDefaults. Zero or negative counts are accepted
  ''' without a check.
  ''' </summary>
  Private Shared _TimeSeriesSpacingCount As Integer = 10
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
