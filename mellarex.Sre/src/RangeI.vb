#Disable Warning CA1036 ' Override methods on comparable types
''' <summary>
''' Values which range.
''' </summary>
''' <remarks></remarks>
Public Class RangeI

#Region " SHARED "

  ''' <summary>
  ''' Returns a new (empty) range. 
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property [Empty]() As RangeI
    Get
      ' Min is above Max here, so Contains is always False, and the first ExtendRange adopts the
      ' other range's bounds; for example, Empty.ExtendRange((3,7)) gives (3,7).
      Return New RangeI(Integer.MaxValue, -Integer.MaxValue)
    End Get
  End Property

  ''' <summary>
  ''' Gets a new unity range (0,1). 
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property Unity() As RangeI
    Get
      Return New RangeI(0, 1)
    End Get
  End Property

  ''' <summary>
  ''' Returns an range structure span across the range array. 
  ''' </summary>
  ''' <param name="values"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetRange(ByVal values() As Integer) As RangeI

    ' Nothing gives Unity, (0,1), rather than Empty; an empty array makes values(0) throw
    ' IndexOutOfRangeException.
    If values Is Nothing Then Return Unity

    Dim value As Integer = values(0)
    Dim min As Integer = value
    Dim max As Integer = value

    ' This takes one pass from the first value. Since min never exceeds max, a value cannot be
    ' below min and above max at once, so ElseIf is enough; {4,-2,9} gives (-2,9).
    For index As Integer = 0 To values.Length - 1

      value = values(index)

      If value < min Then
        min = value
      ElseIf value > max Then
        max = value
      End If

    Next

    Return New RangeI(min, max)

  End Function

  ''' <summary>
  ''' Returns a new (zero span) range. 
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property Zero() As RangeI
    Get
      Return New RangeI(0, 0)
    End Get
  End Property

#End Region

#Region " CONSTRUCTORS "

  ''' <summary>
  ''' Constructs the class. 
  ''' </summary>
  ''' <param name="minValue">Specifies the low end of the range.</param>
  ''' <param name="maxValue">Specifies the high end of the range.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal minValue As Integer, ByVal maxValue As Integer)
    MyBase.New()
    ' The bounds pass through the Min and Max setters, which raise Changed, so the flag is reset
    ' to give a new range that counts as unchanged. The order of the bounds is not checked.
    Me.SetRange(minValue, maxValue)
    Me._changed = False
  End Sub

  ''' <summary>
  ''' Constructs the class. 
  ''' </summary>
  ''' <param name="model">Specifies the <see cref="RangeI">Model</see> for the new range.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal model As RangeI)
    ' This copies the model's bounds into an independent range; the model's Changed flag is not
    ' copied.
    Me.New(model._min, model._max)
  End Sub

#End Region

#Region " METHODS "

  ''' <summary>
  ''' Returns true if value between low and high
  ''' </summary>
  ''' <param name="point"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function Contains(ByVal point As Integer) As Boolean
    ' Both ends are inclusive: for (2,5), both 2 and 5 are contained, while 6 is not.
    If point < Me._min OrElse point > Me._max Then
      Return False
    Else
      Return True
    End If
  End Function

  ''' <summary>
  ''' True if value between low and high within tolerance
  ''' </summary>
  ''' <param name="point"></param>
  ''' <param name="tolerance"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function Contains(ByVal point As Integer, ByVal tolerance As Integer) As Boolean
    ' The range is widened by the tolerance at both ends: for (2,5) with tolerance 1, both 1 and 6
    ' are contained. A negative tolerance narrows the range instead.
    If point < (Me._min - tolerance) OrElse (point > (Me._max + tolerance)) Then
      Return False
    Else
      Return True
    End If
  End Function

  ''' <summary>
  ''' Determines whether the specified <see cref="System.Object" /> is equal to this instance.
  ''' </summary>
  ''' <param name="obj">The <see cref="System.Object" /> to compare with this instance.</param>
  ''' <returns><c>True</c> if the specified <see cref="System.Object" /> is equal to this instance;
  ''' otherwise, <c>False</c>.</returns>
  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

    ' Nothing or any other type gives False; derived types pass the TypeOf test.
    If obj Is Nothing OrElse Not TypeOf obj Is RangeI Then Return False
    Dim compared As RangeI = CType(obj, RangeI)
    ' Only the bounds are compared; the Changed flag does not affect equality.
    If compared.Max <> Me._max OrElse compared.Min <> Me._min Then Return False
    Return True

  End Function

  ''' <summary>
  ''' Returns True if ranges are equal
  ''' </summary>
  ''' <param name="rangeCompared"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Function Equals(ByVal rangeCompared As RangeI) As Boolean
    ' Unlike the Object overload, which returns False for Nothing, this overload throws.
    If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")
    Return rangeCompared.Min.Equals(Me._min) And rangeCompared.Max.Equals(Me._max)
  End Function

  ''' <summary>
  ''' Returns this range after extending its span to include the specified range. 
  ''' </summary>
  ''' <param name="range"></param>
  ''' <remarks></remarks>
  Public Function ExtendRange(ByVal range As RangeI) As RangeI
    If range Is Nothing Then Throw New ArgumentNullException("range")

    ' The bounds move only outward, through the setters, so Changed is raised when they do. Me is
    ' returned so calls can be chained.
    If Me._min > range.Min Then Me.Min = range.Min
    If Me._max < range.Max Then Me.Max = range.Max
    Return Me

  End Function

  ''' <summary>
  ''' Returns the range exponent. Uses engineering scale
  ''' </summary>
  ''' <remarks></remarks>
  Public Function GetExponent() As Integer
    ' The larger of the two end points' exponents is taken, so the exponent follows whichever end
    ' is larger in magnitude.
    Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min), Unary.Exponent(Me._max)))
  End Function

  ''' <summary>
  ''' Returns the range exponent based on engineering or standard scales
  ''' </summary>
  ''' <remarks></remarks>
  Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Integer
    Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min, useEngineeringScale), Unary.Exponent(Me._max, useEngineeringScale)))
  End Function

  ''' <summary>
  ''' Serves as a hash function for a particular type, suitable for use in hashing 
  ''' algorithms and data structures like a hash table.
  ''' </summary>
  ''' <returns>
  ''' A hash code for the current <see cref="System.Object" />.
  ''' </returns>
  Public Overrides Function GetHashCode() As Integer

    ' XOR of the two bounds means (2,5) and (5,2) hash alike, and any range with equal ends, such
    ' as (3,3), hashes to 0.
    Return Me._min.GetHashCode Xor Me._max.GetHashCode

  End Function

  ''' <summary>
  ''' Sets the range. 
  ''' </summary>
  ''' <param name="minValue">Specifies the low end of the range.</param>
  ''' <param name="maxValue">Specifies the high end of the range.</param>
  ''' <remarks></remarks>
  Public Sub SetRange(ByVal minValue As Integer, ByVal maxValue As Integer)
    ' Min is set before Max, and each raises Changed only if its value differs; nothing enforces
    ' min not above max.
    Min = minValue
    Max = maxValue
  End Sub

  ''' <summary>
  ''' Returns the range as 2 comma delimited values enclosed in parentheses.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function ToString() As String
    ' For example, (2,5) is rendered as "(2,5)" in the current culture.
    Return String.Format(Globalization.CultureInfo.CurrentCulture, "({0},{1})", Me._min.ToString(Globalization.CultureInfo.CurrentCulture), Me._max.ToString(Globalization.CultureInfo.CurrentCulture))
  End Function

#End Region

#Region " PROPERTIES "

  Private _changed As Boolean
  ''' <summary>
  ''' True if the range changed. 
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Property Changed() As Boolean
    Get
      Return Me._changed
    End Get
    Set(ByVal Value As Boolean)
      Me._changed = Value
    End Set
  End Property

  ''' <summary>
  ''' Gets or set the high end of the range.
  ''' </summary>
  ''' <value>An Integer that contains the max</value>
  ''' <remarks>
  ''' Use this to change
  ''' the high end of a range.
  ''' </remarks>
  Private _max As Integer
  Public Property Max() As Integer
    Get
      Return Me._max
    End Get
    Set(ByVal Value As Integer)
      ' Assigning the same value leaves Changed untouched; once set, the flag stays True until
      ' cleared through Changed.
      If Not Me._max.Equals(Value) Then
        Me._max = Value
        Me._changed = True
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns the midrange value
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public ReadOnly Property Midrange() As Integer
    Get
      ' Integer division truncates toward zero: (2,5) gives 3, and (-5,2) gives -1.
      Return (Me._max + Me._min) \ 2
    End Get
  End Property

  ''' <summary>
  ''' Gets or set the low end of the range.
  ''' </summary>
  ''' <value>The low end</value>
  ''' <remarks>
  ''' Use this to change
  ''' the low end of a range.
  ''' </remarks>
  Private _min As Integer
  Public Property Min() As Integer
    Get
      Return Me._min
    End Get
    Set(ByVal Value As Integer)
      If Not Me._min.Equals(Value) Then
        Me._min = Value
        Me._changed = True
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns the range.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public ReadOnly Property Range() As Integer
    Get
      ' This is the span: (2,5) gives 3 and Unity gives 1; reversed bounds give a negative span.
      Return Me._max - Me._min
    End Get
  End Property

#End Region

End Class
#Enable Warning CA1036 ' Override methods on comparable types
