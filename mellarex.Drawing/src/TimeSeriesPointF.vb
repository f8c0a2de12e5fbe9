''' <summary> Defines a time series point using data time and single-precision data. </summary>
Public Structure TimeSeriesPointF

#Region " CLASS MEMBERS "

  ''' <summary>
  ''' Returns a TimeSeriesPointF structure having is lowest possible
  ''' X as time zero and the <see cref="float.MinValue">minimum value</see>
  ''' of a <see cref="float">floating value</see> for the Y.
  ''' </summary>
  Public Shared ReadOnly Property MinValue() As TimeSeriesPointF
    Get
            ' Single.MinValue is the most negative Single, not the smallest positive one, so no
            ' finite Y lies below this point.
            Return New TimeSeriesPointF(System.DateTime.MinValue, Single.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Returns a TimeSeriesPointF(TimeSeriesPointF.MinValue, 0).
    ''' </summary>
  Public Shared ReadOnly Property Zero() As TimeSeriesPointF
    Get
        ' Has the same earliest time as MinValue, but with Y set to zero.
        Return New TimeSeriesPointF(System.DateTime.MinValue, 0)
    End Get
  End Property

    ''' <summary>
    ''' Returns the date and time in Ticks corresponding to the specified time in seconds.
    ''' </summary>
    ''' <value>Returns the time in seconds from the value expressed in ticks.</value>
  Public Shared Function GetDateTime(ByVal seconds As Double) As System.DateTime
    ' The value is scaled by ten million ticks before CLng rounds it to the nearest tick. So 2.5
    ' becomes 2.5 seconds and the fraction is kept, and
    ' a negative result makes the DateTime constructor throw.
    Dim value As New System.DateTime(CLng(seconds * TimeSpan.TicksPerSecond))
    Return value
  End Function

  ''' <summary>
  ''' Returns the rate of change of the Y value as it relates to the X axis time values.
  ''' </summary>
  ''' <param name="t1">First time series point.</param>
  ''' <param name="t2">Second time series point.</param>
  ''' <value>Returns value is t1.Rate(t2).</value>
    Public Shared Function GetRate(ByVal t1 As TimeSeriesPointF, ByVal t2 As TimeSeriesPointF) As Double
        ' Equal times would make the denominator zero, so such a pair reports a rate of zero
        ' instead.
        If t1._t.Equals(t2._t) Then
      Return 0
        End If
    ' The result is in Y units per second. A point at 0 s with Y 1 and a point at 2 s with Y 5
    ' give (5 - 1) / (2 - 0) = 2. Swapping the arguments gives the same value, because both
    ' differences change sign.
    Return (t2._y - t1._y) / (t2.Seconds - t1.Seconds)
  End Function

#End Region

#Region " CONSTRUCTORS "

  ''' <summary>
  ''' Index is not set here and keeps the structure default of 0.
  ''' </summary>
  Public Sub New(ByVal t_ As System.DateTime, ByVal y_ As Single, ByVal tag_ As TimeSeriesPointTags)
    _t = t_
    _y = y_
    _tag = tag_
  End Sub

  ''' <summary>
  ''' Constructs a TimeSeriesPointF having the specified t as its T value and having the specified y as 
  ''' its Y value.
  ''' </summary>
  Public Sub New(ByVal t_ As System.DateTime, ByVal y_ As Single)
    _t = t_
    _y = y_
    _tag = TimeSeriesPointTags.None
  End Sub

  ''' <summary>
  ''' Constructs a TimeSeriesPointF having the [xDefault], the current date and time, as its T value and 
  ''' having the specified y as its Y value.  
  ''' </summary>
  Public Sub New(ByVal y_ As Single)
    ' Stamped with the local time at construction. Two points built this way in quick succession
    ' can share the same T, and Rate between them is then zero.
    _t = DateTime.Now
    _y = y_
    _tag = TimeSeriesPointTags.None
  End Sub

  ''' <summary>
  ''' Constructs a TimeSeriesPointF copying the specified model.</summary>
  Public Sub New(ByVal model As TimeSeriesPointF)
    _t = model._t
    _y = model._y
    _tag = model._tag
    ' Unlike the constructors that take a time, this copy keeps the model's Index as well.
    _index = model._index
  End Sub

  ''' <summary>
  ''' Copies the time, tag and index from the model and takes only the new Y.
  ''' </summary>
  Public Sub New(ByVal model As TimeSeriesPointF, ByVal y_ As Single)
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
        If obj Is Nothing OrElse Not (TypeOf (obj) Is TimeSeriesPointF) Then
            Return False
        End If

        Dim compared As TimeSeriesPointF = CType(obj, TimeSeriesPointF)
        ' And evaluates both comparisons. Tag and Index are ignored, so points that differ only in
        ' those compare equal.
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
    Public Overloads Function Equals(ByVal compared As TimeSeriesPointF) As Boolean
        Return compared._t = _t And compared._y = _y
    End Function

    ''' <summary>
    ''' Returns the hash code for the object.
    ''' </summary>
  Public Overrides Function GetHashCode() As Integer
    ' Combines the hashes of the same two fields that Equals compares, so equal points give equal
    ' results from this method.
    Return _t.GetHashCode Xor _
            _y.GetHashCode
  End Function

  ''' <summary>Returns the rate of change of the Y component relative to
  ''' the X component of t.</summary>
  Public Function Rate(ByVal t As TimeSeriesPointF) As Double
    ' Follows the same zero-for-equal-times rule as GetRate.
    If _t.Equals(t._t) Then
      Return 0
    End If
    ' Subtracts the argument from this point in both the numerator and the denominator, so
    ' a.Rate(b) gives the same value as GetRate(a, b).
    Return (_y - t._y) / (Seconds - t.Seconds)

  End Function

#End Region

#Region " PUBLIC METHODS "

  ''' <summary>
  ''' Outputs this TimeSeriesPointF. to a human-readable string.
  ''' </summary>
  Public Overloads Overrides Function ToString() As String
        ' The outer format uses CurrentCulture, while the time and the value are formatted with
        ' the Windows Forms application culture. The result has the shape "[time,value]".
        Return String.Format(Globalization.CultureInfo.CurrentCulture, "[{0},{1}]", _
                                             _t.ToString(System.Windows.Forms.Application.CurrentCulture), _y.ToString(System.Windows.Forms.Application.CurrentCulture))
    End Function

#End Region

#Region " PUBLIC PROPERTIES "

  ''' <summary>
  ''' Not compared in Equals and not hashed. Among the constructors, only the two that take a model
  ''' point carry it over.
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
      ' The mask drops every other bit, so a point tagged RangePoint together with other tags
      ' still reports True.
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
  ''' Gets the time in seconds from the value expressed in ticks.
  ''' </summary>
  Public ReadOnly Property Seconds() As Double
    Get
            ' Uses the shared tick size from TimeSeriesPointR, so both point types convert ticks
            ' the same way. A time 10,000,000 ticks past DateTime.MinValue gives 1.0.
            Return _t.Ticks * TimeSeriesPointR.SecondsPerTick
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the Y value of the point.
  ''' </summary>
  Private _y As Single
  Public Property Y() As Single
    Get
      Return _y
    End Get
        Set(ByVal Value As Single)
            _y = value
        End Set
    End Property

#End Region

End Structure
