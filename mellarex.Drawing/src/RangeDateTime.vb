Imports System.Globalization

''' <summary>Hold DateTime limits.</summary>
Public Class RangeDateTime

#Region " CONSTRUCTION "

    ''' <summary>Returns an outside limit range to get the process started.</summary>
    Public Shared ReadOnly Property Empty() As RangeDateTime
      Get
        ' Min is set to the latest possible time and Max to the earliest, so the range is
        ' inverted. The first ExtendRange call therefore replaces both limits: extending Empty by
        ' (10:00, 11:00) moves Min from MaxValue down to 10:00 and Max from MinValue up to 11:00.
        Return New RangeDateTime(DateTime.MaxValue, DateTime.MinValue)
      End Get
    End Property

    ''' <summary>Returns a range of values.</summary>
    ''' <param name="values">Specifies an array of values to get the range from.</param>
    ''' <returns></returns>
    ''' <remarks> </remarks>
    Public Shared Function GetRange(ByVal values() As DateTime) As RangeDateTime
      ' A missing array yields Unity, a one-second range at the current time, rather than an
      ' exception.
      If values Is Nothing Then
        Return Unity
      End If
      Dim max, min, value As DateTime
      ' The first element seeds both limits, so the array must hold at least one value.
      value = values(0)
      min = value : max = value
      For i As Integer = 0 To values.Length - 1
        value = values(i)
        ' Because min and max start equal, a value can only be a new minimum or a new maximum,
        ' never both. For {3:00, 1:00, 5:00} the scan ends with min 1:00 and max 5:00.
        If value < min Then
          min = value
        ElseIf value > max Then
          max = value
        End If
      Next
      Return New RangeDateTime(min, max)
    End Function

    ''' <summary>Returns a one second range starting now.</summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Shared ReadOnly Property Unity() As RangeDateTime
      Get
        ' Both limits read the local clock, so every call returns a new range at a later time.
        Return New RangeDateTime(DateTime.Now, DateTime.Now.Add(TimeSpan.FromSeconds(1)))
      End Get
    End Property

    ''' <summary> Returns a zero range at the current time.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Shared ReadOnly Property Zero() As RangeDateTime
      Get
        Return New RangeDateTime(DateTime.Now, DateTime.Now)
      End Get
    End Property

    ''' <summary>Instantiates an object.</summary>
    ''' <param name="minValue">Specifies the minimum value for this time range.</param>
    ''' <param name="maxValue">Specifies the maximum value for this time range.</param>
    ''' <remarks> </remarks>
    Public Sub New(ByVal minValue As DateTime, ByVal maxValue As DateTime)
      MyBase.New()
      ' SetRange goes through the Min and Max setters, which raise the changed flag whenever a
      ' value differs from the field.
      Me.SetRange(minValue, maxValue)
      ' The flag is cleared after SetRange, so a fresh range always starts unchanged and only
      ' later edits mark it.
      Me._changed = False
    End Sub

    ''' <summary>Instantiates an object.</summary>
    ''' <param name="model">Specifies the model to copy.</param>
    ''' <remarks> </remarks>
    Public Sub New(ByVal model As RangeDateTime)
      ' Reads the private fields of model directly, so model must not be Nothing. The copy starts
      ' with Changed False whatever the flag of the model.
      Me.New(model._min, model._max)
    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Returns true if the specified value resides within the range.
    ''' </summary>
    ''' <param name="point"> The time value to check. </param>
    ''' <returns>  </returns>
    ''' <remarks> </remarks>
    Public Function Contains(ByVal point As DateTime) As Boolean
      ' Both ends are inclusive: a point equal to Min or Max counts as inside.
      If point < Me._min OrElse point > Me._max Then
        Return False
      End If
      Return True
    End Function

    ''' <summary>
    ''' Returns true if the specified value resides within the range.
    ''' </summary>
    ''' <param name="point"> The time value to check. </param>
    ''' <param name="tolerance">Tolerance used for comparing the dates</param>
    ''' <returns>  </returns>
    ''' <remarks> </remarks>
    Public Function Contains(ByVal point As DateTime, ByVal tolerance As DateTime) As Boolean
      If point.Ticks < Me._min.Ticks - tolerance.Ticks OrElse point.Ticks > Me._max.Ticks + tolerance.Ticks Then
        Return False
      End If
      Return True
    End Function

    ''' <summary> Returns True if equal.
    ''' </summary>
    ''' <param name="obj"> The object to evaluate. </param>
    ''' <returns>  </returns>
    ''' <remarks> </remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing OrElse Not TypeOf obj Is RangeDateTime Then
        Return False
      End If
      Dim compared As RangeDateTime = CType(obj, RangeDateTime)
      ' Only the limits are compared, so two ranges with the same Min and Max are equal whatever
      ' their Changed flags.
      If compared.Max <> _max OrElse compared.Min <> _min Then
        Return False
      End If
      Return True
    End Function

    ''' <summary>Returns true if the range equals that compared.
    ''' </summary>
    ''' <param name="rangeCompared">Specifies a value range to compare to.</param>
    ''' <returns> </returns>
    ''' <remarks></remarks>
    Public Overloads Function Equals(ByVal rangeCompared As RangeDateTime) As Boolean

      ' Unlike the Object overload, which returns False for Nothing, this overload throws.
      If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")

      Return rangeCompared.Min.Equals(Me._min) And rangeCompared.Max.Equals(Me._max)

    End Function

    ''' <summary>  Extends the range to include the referenced range. </summary>
    ''' <param name="range"> Specifies another value range. </param>
    ''' <returns> </returns>
    ''' <remarks></remarks>
    Public Function ExtendRange(ByVal range As RangeDateTime) As RangeDateTime

      If range Is Nothing Then Throw New ArgumentNullException("range")

      ' Each limit only moves outward and goes through the setters, so Changed becomes True only
      ' when the range actually grows. Extending (9:00, 12:00) by (10:00, 13:00) leaves Min at
      ' 9:00 and moves Max to 13:00.
      If Me._min > range.Min Then Me.Min = range.Min
      If Me._max < range.Max Then Me.Max = range.Max
      ' The instance itself is modified and returned, so calls can be chained and every holder of
      ' this object sees the wider range.
      Return Me

    End Function

    ''' <summary> Gets hash code.
    ''' </summary>
    ''' <returns> </returns>
    ''' <remarks> </remarks>
    Public Overrides Function GetHashCode() As Integer
      ' Xor is symmetric, so a range and its swapped counterpart, Min and Max exchanged, get the
      ' same hash.
      Return _min.GetHashCode Xor _max.GetHashCode
    End Function

    ''' <summary>
    ''' Sets the range given the minimum and maximum values.
    ''' </summary>
    ''' <param name="minValue"> The minimum time in the range. </param>
    ''' <param name="maxValue"> The maximum time in the range. </param>
    ''' <remarks> </remarks>
    Public Sub SetRange(ByVal minValue As DateTime, ByVal maxValue As DateTime)
      ' Min is set before Max with no ordering check, so a minimum later than the maximum gives an
      ' inverted range like Empty.
      Me.Min = minValue
      Me.Max = maxValue
    End Sub

    ''' <summary> Return the min and max values.
    ''' </summary>
    ''' <returns> </returns>
    ''' <remarks> </remarks>
    Public Overrides Function ToString() As String
      ' Both dates are formatted with the current culture, so the text differs between machines
      ' and is meant for display only.
      Return String.Format(CultureInfo.CurrentCulture, "({0},{1})", Me._min.ToString(CultureInfo.CurrentCulture), Me._max.ToString(CultureInfo.CurrentCulture))
    End Function

#End Region

#Region " PROPERTIES "

    Private _changed As Boolean
    ''' <summary> Gets or Sets the changed status of the range.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Property Changed() As Boolean
      Get
        Return Me._changed
      End Get
      Set(ByVal Value As Boolean)
        Me._changed = Value
      End Set
    End Property

    Private _max As DateTime
    ''' <summary> Gets or sets the maximum time from the set of values.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Property Max() As DateTime
      Get
        Return Me._max
      End Get
      Set(ByVal Value As DateTime)
        ' Assigning the value already held leaves Changed as it was.
        If Not Me._max.Equals(Value) Then
          Me._max = Value
          Me._changed = True
        End If
      End Set
    End Property

    Private _min As DateTime
    ''' <summary> Gets or sets the minimum time from the set of values.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Property Min() As DateTime
      Get
        Return Me._min
      End Get
      Set(ByVal Value As DateTime)
        If Not Me._min.Equals(Value) Then
          Me._min = Value
          Me._changed = True
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets the range of this time range.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public ReadOnly Property Range() As TimeSpan
      Get
        ' Negative when Min is later than Max, as for Empty.
        Return _max.Subtract(_min)
      End Get
    End Property

#End Region

End Class
