''' <summary> Defines a time series point using data time and double-precision data. </summary>
Public Structure TimeSeriesPointR

#Region " CLASS MEMBERS "

    ''' <summary>
    ''' Returns a TimeSeriesPointR structure having is lowest possible
    ''' X as time zero and the <see cref="double.MinValue">minimum value</see>
    ''' of a <see cref="double">floating value</see> for the Y.
    ''' </summary>
    Public Shared ReadOnly Property MinValue() As TimeSeriesPointR
        Get
            ' Double.MinValue is the most negative Double, so no finite Y lies below this point.
            Return New TimeSeriesPointR(System.DateTime.MinValue, Double.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Returns a TimeSeriesPointR(TimeSeriesPointR.MinValue, 0).
    ''' </summary>
    Public Shared ReadOnly Property Zero() As TimeSeriesPointR
        Get
            ' The earliest representable time, with Y set to zero.
            Return New TimeSeriesPointR(System.DateTime.MinValue, 0)
        End Get
    End Property

    ''' <summary>
    ''' Returns the date and time in Ticks corresponding to the specified time in seconds.
    ''' </summary>
    ''' <value>Returns the time in seconds from the value expressed in ticks.</value>
  Public Shared Function GetDateTime(ByVal seconds As Double) As System.DateTime
    ' Each second becomes ten million ticks; the fraction is kept, rounded to the nearest tick.
    Dim value As New System.DateTime(CLng(seconds * TimeSpan.TicksPerSecond))
    Return value
  End Function

  ''' <summary>
  ''' Gets The <see cref="AmplitudeRange">amplitude range</see> in Y of the <paramref name="timeSeries">data in the time series points selected</paramref>.
  ''' </summary>
  Public Shared Function GetAmplitudeRange(ByVal timeSeries() As TimeSeriesPointR) As RangeR
    ' A Nothing or empty array returns RangeR.Unity instead of throwing.
    If timeSeries Is Nothing OrElse timeSeries.Length = 0 Then
      Return RangeR.Unity
    Else
      Dim count As Integer = timeSeries.Length
      ' Seeds both bounds with the first Y.
      Dim tempValue As Double = timeSeries(0).Y
      Dim minimumAmplitude As Double = tempValue
      Dim maximumAmplitude As Double = tempValue

      ' Starting at 0 tests the seed again, which changes neither bound.
      For i As Integer = 0 To count - 1
        tempValue = timeSeries(i).Y ' translation only, no scaling applied
        ' ElseIf is enough, because the minimum never exceeds the maximum, so a value below the
        ' minimum can never also be above the maximum. Y values 3, 1 and 4 give a range of 1 to 4.
        If tempValue < minimumAmplitude Then
          minimumAmplitude = tempValue
        ElseIf tempValue > maximumAmplitude Then
          maximumAmplitude = tempValue
        End If
      Next i

      Return New RangeR(minimumAmplitude, maximumAmplitude)
    End If
  End Function


  ''' <summary>
  ''' Returns the rate of change of the Y value as it relates to the X axis time values.
  ''' </summary>
  ''' <param name="t1">First time series point.</param>
  ''' <param name="t2">Second time series point.</param>
  ''' <value>Returns value is t1.Rate(t2).</value>
  Public Shared Function GetRate(ByVal t1 As TimeSeriesPointR, ByVal t2 As TimeSeriesPointR) As Double
    ' Identical times return zero instead of dividing by zero.
    If t1._t.Equals(t2._t) Then
      Return 0
    End If
    ' Change in Y divided by change in seconds. Y 10 at 0 s and Y 4 at 3 s give (4 - 10) / 3 = -2.
    Return (t2._y - t1._y) / (t2.Seconds - t1.Seconds)
  End Function

#End Region

#Region " CONSTRUCTORS "

  ''' <summary>
  ''' Index keeps its default of 0.
  ''' </summary>
  Public Sub New(ByVal t_ As System.DateTime, ByVal y_ As Double, ByVal tag_ As TimeSeriesPointTags)
    _t = t_
    _y = y_
    _tag = tag_
  End Sub

    ''' <summary>
    ''' Constructs a TimeSeriesPointR having the specified t as its T value and having the specified y as 
    ''' its Y value.
    ''' </summary>
    Public Sub New(ByVal t_ As System.DateTime, ByVal y_ As Double)
        _t = t_
        _y = y_
        _tag = TimeSeriesPointTags.None
    End Sub

  ''' <summary>
  ''' Constructs a TimeSeriesPointR having the [xDefault], the current date and time, as its T value and 
  ''' having the specified y as its Y value.  
  ''' </summary>
  Public Sub New(ByVal y_ As Double)
      ' Stamped with the current local time, so this point's Seconds depends on when it was built.
      _t = DateTime.Now
    _y = y_
    _tag = TimeSeriesPointTags.None
  End Sub

  ''' <summary>
  ''' Constructs a TimeSeriesPointR copying the specified model.</summary>
  Public Sub New(ByVal model As TimeSeriesPointR)
    _t = model._t
    _y = model._y
    _tag = model._tag
    ' Index is copied too, so the copy refers to the same array position as the model.
    _index = model._index
  End Sub

  ''' <summary>
  ''' Keeps the model's time, tag and index and replaces only Y.
  ''' </summary>
  Public Sub New(ByVal model As TimeSeriesPointR, ByVal y_ As Double)
    _t = model._t
    _y = y_
    _tag = model._tag
    _index = model._index
  End Sub


#End Region

#Region " EQUALS "

    ''' <summary>
    ''' Returns a value indicating if the two points are equal.
    ''' </summary>
    ''' <param name="obj" >is the point to check for equivalence to the instance.</param>
    ''' <remarks>Only data times and y are checked.</remarks>
    ''' <value>Returns <c>True</c> if all values are equal;
    ''' <c>False</c> otherwise.</value>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not (TypeOf (obj) Is TimeSeriesPointR) Then
            Return False
        End If

        Dim compared As TimeSeriesPointR = CType(obj, TimeSeriesPointR)
        ' Only T and Y decide equality; Tag and Index play no part.
        Return compared._t = _t And compared._y = _y
    End Function

    ''' <summary>
    ''' Returns a value indicating if the two points are equal.
    ''' </summary>
    ''' <param name="compared">is the South-West corner
    ''' to check for equivalence to the instance.</param>
    ''' <remarks> Only x and y values are checked.</remarks>
    ''' <value>Returns <c>True</c> if all values are equal;
    ''' <c>False</c> otherwise.</value>
    Public Overloads Function Equals(ByVal compared As TimeSeriesPointR) As Boolean
        Return compared._t = _t And compared._y = _y
    End Function

    ''' <summary>
    ''' Returns the hash code for the object.
    ''' </summary>
  Public Overrides Function GetHashCode() As Integer
    ' Built from T and Y, the two fields that Equals compares.
    Return _t.GetHashCode Xor _
            _y.GetHashCode
  End Function


  ''' <summary>Returns the rate of change of the Y component relative to
  ''' the X component of t.</summary>
  Public Function Rate(ByVal t As TimeSeriesPointR) As Double
    If _t.Equals(t._t) Then
      Return 0
    End If
    ' Subtracts the argument from this point in both terms, so a.Rate(b), GetRate(a, b) and
    ' GetRate(b, a) all give the same value.
    Return (_y - t._y) / (Seconds - t.Seconds)
  End Function

#End Region

#Region " PUBLIC METHODS "

  ''' <summary>
  ''' Outputs this TimeSeriesPointR. to a human-readable string.
  ''' </summary>
  Public Overloads Overrides Function ToString() As String
        ' The outer format uses CurrentCulture, while the time and the value use the Windows Forms
        ' application culture.
        Return String.Format(Globalization.CultureInfo.CurrentCulture, "[{0},{1}]", _
                             _t.ToString(System.Windows.Forms.Application.CurrentCulture), _y.ToString(System.Windows.Forms.Application.CurrentCulture))
    End Function

#End Region

#Region " PUBLIC PROPERTIES "

  ''' <summary>
  ''' Ignored by Equals and GetHashCode; only the constructors that take a model point copy it.
  ''' </summary>
  Private _index As Integer
    ''' <summary>
    ''' Gets or sets the array index to this point in the curve points array.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal Value As Integer)
            _index = value
        End Set
    End Property

    Private _tag As TimeSeriesPointTags
  ''' <summary>
  ''' Gets or sets the tags used to manage the point and how the
  ''' drawn curve is treated.  See <see cref="TimeSeriesPointTags"/> 
  ''' </summary>
  ''' <remarks>Multiple tags can be assigned by "or'ing"
  ''' the tag values, for example,
  ''' Point.Tag = PointTags.Calculated Or PointTags.SelectedPoint</remarks>
  Public Property Tag() As TimeSeriesPointTags
    Get
      Return _tag
    End Get
    Set(ByVal value As TimeSeriesPointTags)
      _tag = value
    End Set
  End Property

  ''' <summary>
  ''' Gets an indication if the point is a <see cref="TimeSeriesPointTags.RangePoint">range point</see>.
  ''' </summary>
  ''' <value>True if the point was <see cref="TimeSeriesPointTags.RangePoint">tagged</see> as a range point.</value>
  Public ReadOnly Property IsRangePoint() As Boolean
    Get
      ' The bitmask test passes whenever the RangePoint bit is set, whatever other tags share the
      ' value.
      Return (TimeSeriesPointTags.RangePoint = (_tag And TimeSeriesPointTags.RangePoint))
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the date/time of the time series point.
  ''' </summary>
  Private _t As System.DateTime
  Public Property T() As System.DateTime
    Get
      Return _t
    End Get
        Set(ByVal Value As DateTime)
            _t = value
        End Set
    End Property

    ''' <summary>
    ''' TimeSeriesPointF.Seconds reads this constant as well, so both point types turn ticks into
    ''' seconds with the same factor.
    ''' </summary>
    Private Const _secondsPerTick As Double = 0.0000001
    ''' <summary>
    ''' Gets what a tick represents in seconds.  One second is represented as
    ''' ten million ticks.
    ''' </summary>
    Public Shared ReadOnly Property SecondsPerTick() As Double
        Get
            Return _secondsPerTick
        End Get
    End Property

    ''' <summary>
    ''' Gets the time in seconds from the value expressed in ticks.
    ''' </summary>
    Public ReadOnly Property Seconds() As Double
    Get
            ' Seconds counted from DateTime.MinValue. A time 1 second past MinValue holds
            ' 10,000,000 ticks and gives 1.0. The product is floating point, so large dates carry
            ' rounding in the last digits.
            Return _t.Ticks * SecondsPerTick
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the Y value of the point.
  ''' </summary>
  Private _y As Double
  Public Property Y() As Double
    Get
      Return _y
    End Get
        Set(ByVal Value As Double)
            _y = value
        End Set
    End Property

#End Region

End Structure
