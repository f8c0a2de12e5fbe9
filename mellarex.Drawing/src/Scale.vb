#Region " REFERENCES "

Imports System.Drawing

#End Region

''' <summary>
''' Scale Class provides information for various scales used to draw axes.
''' <example> Services:
''' <list type="bullet">
''' <item> Scale Style Properties.</item>
''' <item> Reversed scale if Max &lt; Min.</item>
''' <item> Auto/Manual Scale value.</item>
''' </list> </example>
''' </summary>
''' <remarks> Use this class to "Store" defined values to create a scale for use with various
''' classes requiring a "SetScale" Call.
''' </remarks>
Public Class Scale : Implements ICloneable : Implements IDisposable
  ''' <summary> Returns the number of decimal places need to show all digits
  '''           of "x" that are greater than 0.001% of x.
  ''' </summary>
  ''' <param name="value">Specifies the number for which to get the decimal value.  Only the fractional part
  '''     of the number is considered in estimating the number of digits to the right of the decimal point.</param>
  ''' <remarks></remarks>
  Public Shared Function DecimalPlaces(ByVal value As Double) As Int32

    Dim decimals As Int32 = 0

    ' Only the fractional magnitude matters: -2.125 and 2.125 both become 0.125, and a whole
    ' number returns 0 at once.
    value = Math.Abs(value) Mod 1

    ' The threshold is fixed from the starting fraction, with 1e-7 as a floor so a tiny fraction
    ' cannot keep the loop going. Each pass moves one digit left of the point and drops it. For
    ' 0.125 the threshold is 0.000125 and the value goes 0.25, 0.5, 0, giving 3 places.
    Dim threshold As Double = Math.Max(value / 1000, 10 ^ -7)
    Do While value > threshold
      decimals += 1
      value = 10 * value Mod 1
    Loop

    Return decimals

  End Function

  ''' <summary>
  ''' SafeLogBase10 returns the Log-base-10 of x, handling zero 
  '''  and negative inputs as Log10(Double.Epsilon) (=-323.60624581)
  ''' </summary>
  Public Shared Function SafeLogBase10(ByVal x As Double) As Double
    ' Math.Max replaces zero and negative inputs by Double.Epsilon, the smallest positive double,
    ' so the result is finite instead of negative infinity or NaN.
    Return Math.Log10(Math.Max(x, Double.Epsilon))
  End Function

  ''' <summary>
  ''' Modulus function which handles negative numbers like mathematicians want it to.
  ''' Returns 0 if y is 0.
  ''' </summary>
  Public Shared Function [Mod](ByVal x As Double, ByVal y As Double) As Double
    If y = 0 Then Return 0
    ' The result takes the sign of y. For x = -1 and y = 3, d is about -0.333 and Floor gives -1,
    ' so the return is 3 × 0.667 = 2, where VB's Mod operator would give -1.
    Dim d As Double = x / y
    Return y * (d - Math.Floor(d))
  End Function

#Region " CONSTRUCTION "

  ''' <summary> Default Constructor
  ''' </summary>
  ''' <remarks> </remarks>
  Public Sub New()
    ' Every setting comes from ScaleDefaults at construction, so changing a default affects only
    ' Scale objects built afterwards.
    Me.onInstantiate()
  End Sub

  ''' <summary> Copy Constructor
  ''' </summary>
  ''' <param name="model">Specifies the model for copying from</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal model As Scale)
    MyBase.New()
    If model Is Nothing Then Throw New ArgumentNullException("model")
    Me._visible = model._visible
    Me._reversed = model._reversed
    Me._min = model._min
    Me._max = model._max
    ' Each setting is copied by field assignment; the status message is not copied and starts
    ' empty.
    Me._coordinateScale = model._coordinateScale
    Me._scaleExponent = model._scaleExponent
  End Sub

#Region "IDisposable Support"

  Private disposed As Boolean

  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
  End Sub

  ' IDisposable
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    ' The flag makes repeat calls do nothing. SuppressFinalize runs only on the path from the
    ' public Dispose, which passes True.
    If Not Me.disposed Then
      If disposing Then
        GC.SuppressFinalize(Me)
      End If
      Me.disposed = True
    End If
  End Sub

#End Region

#End Region

#Region " METHODS "

  Public Function Clone() As Object Implements System.ICloneable.Clone
    ' Clone goes through Copy and so through the copy constructor, returning the new Scale typed
    ' as Object.
    Return Copy()
  End Function

  Public Function Copy() As Scale
    Return New Scale(Me)
  End Function

  ''' <summary> Returns a value that represents an even date.
  ''' </summary>
  ''' <param name="dateValue">Specifies a value for which to return a date and time that occurs on an even unit of the specified scale value.</param>
  ''' <param name="direction"></param>
  ''' <param name="timeIntervalType"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Shared Function GetEvenDateSpacing(ByVal dateValue As Double, ByVal direction As Int32, ByVal timeIntervalType As JulianDate.IntervalType) As Double
    Dim y As Int32
    Dim mon As Int32
    Dim d As Int32
    Dim h As Int32
    Dim minute As Int32
    Dim s As Int32
    Dim ms As Int32
    Dim j As Double
    ' dateValue is a Julian date number. It is split into calendar fields, and the result is
    ' rebuilt from those fields with every field below the chosen unit set to zero.
    JulianDate.ToCalendarDate(dateValue, y, mon, d, h, minute, s, ms)
    ' Negative directions are treated as 0, so the result is never before the start of the current
    ' unit. Direction 0 rounds down to the start of the unit, and 1 moves to the start of the next
    ' unit.
    If direction < 0 Then direction = 0
    Select Case timeIntervalType
      Case JulianDate.IntervalType.Year
        ' With direction 1, a date already on a boundary is returned as it is, so rounding up
        ' never skips a whole unit; milliseconds are not part of this test. For Hour, 10:30:15
        ' with direction 1 gives 11:00:00, 10:00:00 with direction 1 stays 10:00:00, and 10:30:15
        ' with direction 0 gives 10:00:00.
        If direction = 1 AndAlso mon = 1 AndAlso d = 1 AndAlso h = 0 AndAlso minute = 0 AndAlso s = 0 Then
          Return dateValue
        Else
          Return JulianDate.FromArbitraryCalendarDate(y + direction, 1, 1, 0, 0, 0, 0)
        End If
      Case JulianDate.IntervalType.Month
        If direction = 1 AndAlso d = 1 AndAlso h = 0 AndAlso minute = 0 AndAlso s = 0 Then
          Return dateValue
        Else
          ' mon + direction can be 13 in December, as d + direction or h + direction can pass
          ' their usual range further down. The value is handed as it is to
          ' FromArbitraryCalendarDate.
          Return JulianDate.FromArbitraryCalendarDate(y, mon + direction, 1, 0, 0, 0, 0)
        End If
      Case JulianDate.IntervalType.Day
        If direction = 1 AndAlso h = 0 AndAlso minute = 0 AndAlso s = 0 Then
          Return dateValue
        Else
          Return JulianDate.FromArbitraryCalendarDate(y, mon, d + direction, 0, 0, 0, 0)
        End If
      Case JulianDate.IntervalType.Hour
        If direction = 1 AndAlso minute = 0 AndAlso s = 0 Then
          Return dateValue
        Else
          Return JulianDate.FromArbitraryCalendarDate(y, mon, d, h + direction, 0, 0, 0)
        End If
      Case JulianDate.IntervalType.Minute
        If direction = 1 AndAlso s = 0 Then
          Return dateValue
        Else
          Return JulianDate.FromArbitraryCalendarDate(y, mon, d, h, minute + direction, 0, 0)
        End If
      Case JulianDate.IntervalType.Second
        ' The Second case has no boundary test, so direction 1 always advances to the next whole
        ' second, even from an exact second.
        Return JulianDate.FromArbitraryCalendarDate(y, mon, d, h, minute, s + direction, 0)
      Case Else
        ' j is never assigned, so any other interval type returns 0.
        Return j
    End Select

  End Function

#End Region

#Region " PROPERTIES "

  Private _coordinateScale As CoordinateScale
  ''' <summary> Indicates whether the scale is linear or logarithmic.  Logarithmic
  '''     scales must be positive.
  ''' </summary>
  Public Property CoordinateScale() As CoordinateScale
    Get
      Return Me._coordinateScale
    End Get
    Set(ByVal value As CoordinateScale)
      Me._coordinateScale = value
    End Set
  End Property

  Private _reversed As Boolean
  ''' <summary> Specifies whether this value range is reversed or not.
  ''' </summary>
  ''' <value></value>
  ''' <remarks> </remarks>
  Public Property Reversed() As Boolean
    Get
      Return Me._reversed
    End Get
    Set(ByVal Value As Boolean)
      Me._reversed = Value
    End Set
  End Property

  Private _visible As Boolean
  ''' <summary>  Specifies whether or not to show the this scale.  Turn this off to hide the scale. </summary>
  Public Property Visible() As Boolean
    Get
      Return Me._visible
    End Get
    Set(ByVal Value As Boolean)
      Me._visible = Value
    End Set
  End Property

  Private _max As AutoValueR
  Public Property Max() As AutoValueR
    Get
      Return Me._max
    End Get
    Set(ByVal value As AutoValueR)
      Me._max = value
    End Set
  End Property

  Private _min As AutoValueR
  Public Property Min() As AutoValueR
    Get
      Return Me._min
    End Get
    Set(ByVal value As AutoValueR)
      Me._min = value
    End Set
  End Property

  ''' <summary>Gets the value range max-min</summary>
  Public ReadOnly Property Range() As Double
    Get
      ' Negative when Max.Value is below Min.Value.
      Return Me._max.Value - Me._min.Value
    End Get
  End Property

  Private _scaleExponent As AutoValue
  Public Property ScaleExponent() As AutoValue
    Get
      Return Me._scaleExponent
    End Get
    Set(ByVal value As AutoValue)
      Me._scaleExponent = value
    End Set
  End Property

  Private _statusMessage As String = String.Empty
  ''' <summary> Holds the initialization status message.
  ''' </summary>
  ''' <value></value>
  ''' <remarks> </remarks>
  Public Property StatusMessage() As String
    Get
      Return Me._statusMessage
    End Get
    Set(ByVal Value As String)
      Me._statusMessage = Value
    End Set
  End Property

#End Region

#Region " PRIVATE "

  Private Sub onInstantiate()

    Dim activity As String = String.Empty
    Try

      ' Reversed starts from ScaleDefaults like the other settings.
      activity = "instantiating" : Me._reversed = ScaleDefaults.Reversed
      Me._visible = ScaleDefaults.Visible
      Me._max = ScaleDefaults.Max
      Me._min = ScaleDefaults.Min
      ' Sets the Type member of the existing coordinate scale field rather than assigning a new
      ' value to the field.
      Me._coordinateScale.Type = ScaleDefaults.CoordinateScale
      Me._scaleExponent = ScaleDefaults.ScaleExponent

    Catch ex As BaseException

      ' Only BaseException is caught. The message names the runtime type and the step that failed,
      ' is kept in StatusMessage, and wraps the original as the inner exception; other exception
      ' types pass through unchanged.
      Me._statusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}", Me.GetType, activity)
      Throw New BaseException(Me._statusMessage, ex)

    End Try

  End Sub

#End Region

End Class

''' <summary>Defines the default values used in creating instances of <see cref="Scale"></see></summary>
Public NotInheritable Class ScaleDefaults

  ''' <summary>
  ''' The private constructor keeps the class from being instantiated; every member is shared.
  ''' </summary>
  Private Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' These shared fields are process-wide, so a change made by any caller affects every Scale
  ''' constructed afterwards.
  ''' </summary>
  Private Shared _coordinateScale As CoordinateScaleType = CoordinateScaleType.Linear
  Public Shared Property CoordinateScale() As CoordinateScaleType
    Get
      Return _coordinateScale
    End Get
    Set(ByVal value As CoordinateScaleType)
      _coordinateScale = value
    End Set
  End Property

  Private Shared _ignoreInitial As Boolean
  ''' <summary> Gets or sets the Ignore Initial Flag.  This flag determines whether to allow a first
  '''   time conversion to be performed when setting values. If true then allows the first time
  '''   conversion. This may be used to make sure that the automatically set control parameters do
  '''   not trigger any change events during the configuration or start up procedure before the
  '''   control is displayed or started.
  ''' </summary>
  ''' <value></value>
  ''' <remarks> </remarks>
  Public Shared Property IgnoreInitial() As Boolean
    Get
      Return ScaleDefaults._ignoreInitial
    End Get
    Set(ByVal Value As Boolean)
      ScaleDefaults._ignoreInitial = Value
    End Set
  End Property

  Private Shared _reversed As Boolean
  ''' <summary> Gets or sets the reversed flag.  This flag determines whether to reverse the scale.
  ''' </summary>
  ''' <value></value>
  ''' <remarks> </remarks>
  Public Shared Property Reversed() As Boolean
    Get
      Return ScaleDefaults._reversed
    End Get
    Set(ByVal Value As Boolean)
      ScaleDefaults._reversed = Value
    End Set
  End Property

  Private Shared _visible As Boolean = True
  ''' <summary>  Specifies whether or not to show the this scale.  Turn this off to hide the scale. </summary>
  Public Shared Property Visible() As Boolean
    Get
      Return ScaleDefaults._visible
    End Get
    Set(ByVal Value As Boolean)
      ScaleDefaults._visible = Value
    End Set
  End Property

  Private Shared _max As New AutoValueR(1, True)
  Public Shared Property Max() As AutoValueR
    Get
      Return _max
    End Get
    Set(ByVal Value As AutoValueR)
      _max = Value
    End Set
  End Property

  Private Shared _min As New AutoValueR(0, True)
  Public Shared Property Min() As AutoValueR
    Get
      Return _min
    End Get
    Set(ByVal Value As AutoValueR)
      _min = Value
    End Set
  End Property

  Private Shared _minRange As Double = 1E-20
  ''' <summary>Specifies the earliest log scale value for linearizing log scales</summary>
  Public Shared Property MinRange() As Double
    Get
      Return ScaleDefaults._minRange
    End Get
    Set(ByVal Value As Double)
      ScaleDefaults._minRange = Value
    End Set
  End Property

  Private Shared _scaleExponent As AutoValue = New AutoValue(0, False)
  Public Shared Property ScaleExponent() As AutoValue
    Get
      Return ScaleDefaults._scaleExponent
    End Get
    Set(ByVal Value As AutoValue)
      ScaleDefaults._scaleExponent = Value
    End Set
  End Property

  Private Shared _zeroLever As Double = 0.25
  ''' <summary>This determines the maximum offset of a value that is considered zero.
  '''     If the value of High offset Is greater than To the current range consider 0 to be +/- 0.001.
  ''' </summary>
  Public Shared Property ZeroLever() As Double
    Get
      Return ScaleDefaults._zeroLever
    End Get
    Set(ByVal Value As Double)
      ScaleDefaults._zeroLever = Value
    End Set
  End Property

End Class
