''' <summary>Hold TimeSpan limits.</summary>
Public Class RangeTimeSpan

#Region " CONSTRUCTION "

    ''' <summary>Returns an outside limit range to get the process started.</summary>
    Public Shared ReadOnly Property Empty() As RangeTimeSpan
      Get
        ' Min holds the largest span and Max the smallest, so the range is inverted. The first
        ' ExtendRange call adopts the other range: extending Empty by (2 s, 5 s) gives (2 s, 5 s).
        Return New RangeTimeSpan(TimeSpan.MaxValue, TimeSpan.MinValue)
      End Get
    End Property

    ''' <summary>Returns a range of values.</summary>
    ''' <param name="values">Specifies an array of values to get the range from.</param>
    ''' <returns></returns>
    ''' <remarks> </remarks>
    Public Shared Function GetRange(ByVal values() As TimeSpan) As RangeTimeSpan
      ' A missing array yields Unity, zero to one second, rather than an exception.
      If values Is Nothing Then
        Return Unity
      End If
      Dim max, min, value As TimeSpan
      ' The first element seeds both limits, so the array must hold at least one value.
      value = values(0)
      min = value : max = value
      For i As Integer = 0 To values.Length - 1
        value = values(i)
        ' With min and max starting equal, each value is at most one new limit. For {4 s, -1 s, 7
        ' s} the result is -1 s to 7 s.
        If value < min Then
          min = value
        ElseIf value > max Then
          max = value
        End If
      Next
      Return New RangeTimeSpan(min, max)
    End Function

    ''' <summary>Returns a range from zero to one second.</summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Shared ReadOnly Property Unity() As RangeTimeSpan
      Get
        Return New RangeTimeSpan(TimeSpan.Zero, TimeSpan.FromSeconds(1))
      End Get
    End Property

    ''' <summary> Returns a zero range.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Shared ReadOnly Property Zero() As RangeTimeSpan
      Get
        Return New RangeTimeSpan(TimeSpan.Zero, TimeSpan.Zero)
      End Get
    End Property

    ''' <summary>Instantiates an object.</summary>
    ''' <param name="minValue">Specifies the minimum value for this time range.</param>
    ''' <param name="maxValue">Specifies the maximum value for this time range.</param>
    ''' <remarks> </remarks>
    Public Sub New(ByVal minValue As TimeSpan, ByVal maxValue As TimeSpan)
      MyBase.New()
      ' The Min and Max setters raise the changed flag as they assign, so the flag is cleared
      ' afterwards and a new range starts unchanged.
      Me.SetRange(minValue, maxValue)
      Me._changed = False
    End Sub

    ''' <summary>Instantiates an object.</summary>
    ''' <param name="model">Specifies the model to copy.</param>
    ''' <remarks> </remarks>
    Public Sub New(ByVal model As RangeTimeSpan)
      ' Reads the private fields of model directly, so model must not be Nothing. The copy's
      ' Changed flag starts False.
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
      If point.Ticks < Me._min.Ticks OrElse point.Ticks > Me._max.Ticks Then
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
    Public Function Contains(ByVal point As TimeSpan, ByVal tolerance As TimeSpan) As Boolean
      ' Rearranged, the test keeps point between Min minus tolerance and Max plus tolerance, both
      ' ends inclusive. With Min 10 s, Max 20 s and tolerance 1 s, a point of 20.5 s gives 20.5 -
      ' 9 = 11.5 s and 20 - 19.5 = 0.5 s, both non-negative, so it is inside. A point of 21.5 s
      ' gives 20 - 20.5 = -0.5 s and is outside.
      If point.Subtract(Me._min.Subtract(tolerance)).Ticks < 0 OrElse Me.Max.Subtract(point.Subtract(tolerance)).Ticks < 0 Then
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
      If obj Is Nothing OrElse Not TypeOf obj Is RangeTimeSpan Then
        Return False
      End If
      Dim compared As RangeTimeSpan = CType(obj, RangeTimeSpan)
      ' Only the limits are compared; the Changed flag plays no part.
      Return compared.Max.Equals(_max) And compared.Min.Equals(_min)
    End Function

    ''' <summary>Returns true if the range equals that compared.
    ''' </summary>
    ''' <param name="rangeCompared">Specifies a value range to compare to.</param>
    ''' <returns> </returns>
    ''' <remarks></remarks>
    Public Overloads Function Equals(ByVal rangeCompared As RangeTimeSpan) As Boolean

      ' Unlike the Object overload, which returns False for Nothing, this overload throws.
      If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")

      Return rangeCompared.Min.Equals(Me._min) And rangeCompared.Max.Equals(Me._max)

    End Function

    ''' <summary>  Extends the range to include the referenced range. </summary>
    ''' <param name="range"> Specifies another value range. </param>
    ''' <returns> </returns>
    ''' <remarks></remarks>
    Public Function ExtendRange(ByVal range As RangeTimeSpan) As RangeTimeSpan

      If range Is Nothing Then Throw New ArgumentNullException("range")

      ' CompareTo moves each limit only outward, through the setters, so Changed is set only when
      ' the range grows. Extending (1 s, 4 s) by (2 s, 6 s) leaves Min at 1 s and sets Max to 6 s.
      If Me._min.CompareTo(range.Min) > 0 Then Me.Min = range.Min
      If Me._max.CompareTo(range.Max) < 0 Then Me.Max = range.Max
      ' This instance is modified in place and returned, so every holder of it sees the wider
      ' range.
      Return Me

    End Function

    ''' <summary> Gets hash code.
    ''' </summary>
    ''' <returns> </returns>
    ''' <remarks> </remarks>
    Public Overrides Function GetHashCode() As Integer
      ' Xor is symmetric, so swapping Min and Max does not change the hash.
      Return _min.GetHashCode Xor _max.GetHashCode
    End Function

    ''' <summary>
    ''' Sets the range given the minimum and maximum values.
    ''' </summary>
    ''' <param name="minValue"> The minimum time in the range. </param>
    ''' <param name="maxValue"> The maximum time in the range. </param>
    ''' <remarks> </remarks>
    Public Sub SetRange(ByVal minValue As TimeSpan, ByVal maxValue As TimeSpan)
      ' Min is set before Max with no ordering check, so a larger minimum than maximum gives an
      ' inverted range.
      Me.Min = minValue
      Me.Max = maxValue
    End Sub

    ''' <summary> Return the min and max values.
    ''' </summary>
    ''' <returns> </returns>
    ''' <remarks> </remarks>
    Public Overrides Function ToString() As String
      ' TimeSpan.ToString without arguments uses the invariant constant format, so only the
      ' surrounding format call takes the culture.
      Return String.Format(Globalization.CultureInfo.CurrentCulture, "({0},{1})", Me._min.ToString(), Me._max.ToString())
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

    Private _max As TimeSpan
    ''' <summary> Gets or sets the maximum time from the set of values.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Property Max() As TimeSpan
      Get
        Return Me._max
      End Get
      Set(ByVal Value As TimeSpan)
        ' Assigning the value already held leaves Changed as it was.
        If Not Me._max.Equals(Value) Then
          Me._max = Value
          Me._changed = True
        End If
      End Set
    End Property

    Private _min As TimeSpan
    ''' <summary> Gets or sets the minimum time from the set of values.
    ''' </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public Property Min() As TimeSpan
      Get
        Return Me._min
      End Get
      Set(ByVal Value As TimeSpan)
        If Not Me._min.Equals(Value) Then
          Me._min = Value
          Me._changed = True
        End If
      End Set
    End Property

    ''' <summary>  Gets the range of this time range. </summary>
    ''' <value></value>
    ''' <remarks> </remarks>
    Public ReadOnly Property Range() As TimeSpan
      Get
        ' Negative when Min exceeds Max. For Empty the difference, MinValue minus MaxValue, is
        ' beyond what TimeSpan can hold, and Subtract throws OverflowException.
        Return _max.Subtract(_min)
      End Get
    End Property

#End Region

End Class
