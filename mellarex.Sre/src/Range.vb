''' <summary>
''' Defines a single precision range.
''' </summary>
Public Class RangeF

#Region " DECLARATIONS "

    ''' <summary>
    ''' Set to True by the Min and Max setters whenever either bound actually takes a new value, and
    ''' forced back to False at the end of construction; after that only the caller clears it,
    ''' through the Changed property.
    ''' </summary>
    Private _changed As Boolean
    ''' <summary>
    ''' Nothing keeps _max at or above _min: SetRange and both setters accept any pair, and Empty
    ''' depends on being able to build an inverted range.
    ''' </summary>
    Private _max As Single
    Private _min As Single

#End Region

#Region " CONSTRUCTORS "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="RangeF"/> class.
    ''' </summary>
    ''' <param name="minValue">The minimum value.</param>
    ''' <param name="maxValue">The maximum value.</param>
    Public Sub New(ByVal minValue As Single, ByVal maxValue As Single)
        ' SetRange goes through the Min and Max setters, which raise _changed, so a freshly built
        ' range would otherwise already report itself as changed.
        Me.SetRange(minValue, maxValue)
        ' Clearing the flag after SetRange makes a new range start unchanged, including one built
        ' by the copy constructor.
        Me._changed = False
    End Sub
    ''' <summary>
    ''' Copies the source's private bounds into a new, unchanged instance; a Nothing model throws
    ''' when its fields are read.
    ''' </summary>
    Public Sub New(ByVal model As RangeF)
        Me.New(model._min, model._max)
    End Sub

#End Region

#Region " OPERATORS "

    ''' <summary>
    ''' Both ends are inclusive: for the range (1,2) the points 1 and 2 both return True.
    ''' </summary>
    Public Function Contains(ByVal point As Single) As Boolean
        Return point >= Me._min AndAlso point <= Me._max
    End Function

    ''' <summary>
    ''' Tests whether a given point value is contained within this range.
    ''' </summary>
    Public Function Contains(ByVal point As Single, ByVal tolerance As Single) As Boolean
        ' The tolerance widens both ends by the same amount: for (1,2) with tolerance 0.1 the test
        ' runs over 0.9 to 2.1, so 0.95 passes and 2.2 fails. A negative tolerance narrows the
        ' range instead.
        Return point >= Me._min - tolerance AndAlso point <= Me._max + tolerance
    End Function

    ''' <summary>
    ''' Returns False for Nothing or any other type rather than throwing, so it is the overload to
    ''' use when the argument may be missing.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is RangeF Then
            Return False
        End If
        Dim b As RangeF = CType(obj, RangeF)
        ' The two bounds are compared together: their absolute differences are summed, and the
        ' ranges count as equal only when the sum is below the fixed threshold.
        Return Math.Abs(b.Max - Me._max) + Math.Abs(b.Min - Me._min) < 1.4E-44F
    End Function

    ''' <summary>
    ''' Chosen by overload resolution whenever the argument is typed as RangeF; unlike the Object
    ''' overload it throws on Nothing.
    ''' </summary>
    Public Overloads Function Equals(ByVal rangeCompared As RangeF) As Boolean
        If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")
        ' An exact bitwise-value comparison with no tolerance; And evaluates both sides, which
        ' changes nothing here because neither side has side effects.
        Return rangeCompared.Min.Equals(Me._min) And rangeCompared.Max.Equals(Me._max)
    End Function

    ''' <summary>
    ''' Only ever widens: each bound moves outward when the other range reaches further, so for
    ''' (2,5) extended by (1,3) the result is (1,5). Moving a bound goes through its setter, which
    ''' raises Changed.
    ''' </summary>
    Public Function ExtendRange(ByVal range As RangeF) As RangeF
        If range Is Nothing Then Throw New ArgumentNullException("range")
        If Me._min > range.Min Then
            Me.Min = range.Min
        End If
        If Me._max < range.Max Then
            Me.Max = range.Max
        End If
        ' Returns this same instance, modified in place, so a call can be chained or its result
        ' ignored.
        Return Me
    End Function

    ''' <summary>
    '''   Returns the range exponent.
    ''' </summary>
    Public Function GetExponent() As Integer
        ' Takes the larger of the exponents that Unary.Exponent reports for the two bounds and
        ' converts that to Integer.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min), Unary.Exponent(Me._max)))
    End Function

    ''' <summary>
    '''   Returns the range exponent.
    ''' </summary>
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Integer
        ' Same as the parameterless overload, but passes the engineering-scale choice through to
        ' Unary.Exponent for both bounds.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min, useEngineeringScale), Unary.Exponent(Me._max, useEngineeringScale)))
    End Function

    ''' <summary>
    ''' Combines the hash codes of the two bounds with Xor, so swapping min and max gives the same
    ''' hash.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return Me._min.GetHashCode Xor Me._max.GetHashCode
    End Function

    ''' <summary> Return the range of the values.</summary>
    Public Shared Function GetRange(ByVal values() As Single) As RangeF

        ' A Nothing array gives the unit range 0 to 1, not Empty.
        If values Is Nothing Then Return RangeF.Unity
        ' initialize min and max to the first value
        Dim value As Single
        Dim maxValue As Single
        Dim minValue As Single
        ' The first element seeds both min and max, so the array must hold at least one value.
        value = values(0)
        minValue = value
        maxValue = value
        ' The scan starts again at index 0; revisiting the seed changes nothing, because it equals
        ' both min and max.
        For i As Integer = 0 To values.Length - 1
            value = values(i)
            ' ElseIf is enough because no value can be both below the current min and above the
            ' current max. For {3, 1, 4} the result is (1,4).
            If value < minValue Then
                minValue = value
            ElseIf value > maxValue Then
                maxValue = value
            End If
        Next i
        Return New RangeF(minValue, maxValue)
    End Function

    ''' <summary>
    ''' Sets min and max values.
    ''' </summary>
    ''' <param name="minValue">The minimum value.</param>
    ''' <param name="maxValue">The maximum value.</param>
    Public Sub SetRange(ByVal minValue As Single, ByVal maxValue As Single)
        ' Min is set before Max, and neither is checked against the other, so a reversed pair is
        ' stored exactly as given.
        Me.Min = minValue
        Me.Max = maxValue
    End Sub

    ''' <summary> Returns a string representation of this range. </summary>
    Public Overrides Function ToString() As String
        ' Both bounds are formatted with the current culture and wrapped as "(min,max)", for
        ' example "(1.5,2)".
        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "({0},{1})", Me._min.ToString(System.Globalization.CultureInfo.CurrentCulture), CType(Me._max.ToString(System.Globalization.CultureInfo.CurrentCulture), String))
    End Function

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Callers read this to learn whether a bound has moved since construction or since they last
    ''' cleared it.
    ''' </summary>
    Public Property Changed() As Boolean
        Get
            Return Me._changed
        End Get
        Set(ByVal Value As Boolean)
            Me._changed = Value
        End Set
    End Property

    Public Property Max() As Single
        Get
            Return Me._max
        End Get
        Set(ByVal Value As Single)
            ' The flag is raised only on a real change, so assigning the same value again leaves
            ' Changed as it was.
            If Not Me._max.Equals(Value) Then
                Me._max = Value
                Me._changed = True
            End If
        End Set
    End Property

    Public ReadOnly Property Midrange() As Single
        Get
            ' The centre of the range, for example (2,6) gives 4; an inverted range still gives
            ' the average of its two bounds.
            Return 0.5! * (Me._max + Me._min)
        End Get
    End Property

    Public Property Min() As Single
        Get
            Return Me._min
        End Get
        Set(ByVal Value As Single)
            ' Same rule as Max: the stored value and the flag change only when the new value
            ' differs.
            If Not Me._min.Equals(Value) Then
                Me._min = Value
                Me._changed = True
            End If
        End Set
    End Property

    Public ReadOnly Property Range() As Single
        Get
            ' Width of the range, max minus min; this is negative for an inverted range such as
            ' Empty.
            Return Me._max - Me._min
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty range
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RangeF
        Get
            ' Deliberately inverted: min is the largest Single and max the smallest, so the first
            ' ExtendRange replaces both bounds. For example, Empty.ExtendRange((2,5)) gives (2,5).
            Return New RangeF(Single.MaxValue, Single.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Returns a unit range from 0 to 1.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As RangeF
        Get
            ' A new instance on every call, so callers may modify it without affecting later
            ' calls.
            Return New RangeF(0, 1)
        End Get
    End Property

    ''' <summary>
    ''' Returns a zero range from 0 to zero.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As RangeF
        Get
            ' Zero width; Contains is True only at exactly 0.
            Return New RangeF(0, 0)
        End Get
    End Property

#End Region

End Class
''' <summary>
''' Defines a double precision range.
''' </summary>
Public Class RangeR
    Implements ICloneable

#Region " DECLARATIONS "

    ''' <summary>
    ''' Raised by the Min and Max setters on a real change and cleared at the end of construction.
    ''' </summary>
    Private _changed As Boolean
    Private _max As Double
    Private _min As Double

#End Region

#Region " CONSTRUCTORS "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="RangeR"/> class.
    ''' </summary>
    ''' <param name="minValue">The minimum value.</param>
    ''' <param name="maxValue">The maximum value.</param>
    Public Sub New(ByVal minValue As Double, ByVal maxValue As Double)
        ' SetRange raises _changed through the setters; the next line resets it so a new range
        ' starts unchanged.
        Me.SetRange(minValue, maxValue)
        Me._changed = False
    End Sub

    ''' <summary>
    ''' Copy constructor, used by Copy and Clone; it reads the source's private fields directly.
    ''' </summary>
    Public Sub New(ByVal model As RangeR)
        Me.New(model._min, model._max)
    End Sub

#End Region

#Region " OPERATORS "

    ''' <summary>
    ''' Returns a new, independent, unchanged instance with the same bounds; later edits to either
    ''' range do not affect the other.
    ''' </summary>
    Public Function Copy() As RangeR
        Return New RangeR(Me)
    End Function

    ''' <summary>
    ''' ICloneable implementation; it returns the result of Copy typed as Object.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return Me.Copy
    End Function

    Public Function Contains(ByVal point As Double) As Boolean
        Return point >= Me._min AndAlso point <= Me._max
    End Function

    ''' <summary>
    ''' Tests whether a given point value is contained within this range.
    ''' </summary>
    Public Function Contains(ByVal point As Double, ByVal tolerance As Double) As Boolean
        ' The tolerance is subtracted from min and added to max: for (0,10) with tolerance 1, the
        ' values -1 and 11 pass and 11.5 fails.
        Return point >= Me._min - tolerance AndAlso point <= Me._max + tolerance
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is RangeR Then
            Return False
        End If
        Dim b As RangeR = CType(obj, RangeR)
        ' Sums the absolute differences of the two bounds and compares that sum against
        ' Single.Epsilon.
        Return Math.Abs(b.Max - Me._max) + Math.Abs(b.Min - Me._min) < Single.Epsilon
    End Function

    Public Overloads Function Equals(ByVal rangeCompared As RangeR) As Boolean
        If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")
        ' Exact comparison of both bounds, used when the argument is typed as RangeR; it throws on
        ' Nothing.
        Return rangeCompared.Min.Equals(Me._min) And rangeCompared.Max.Equals(Me._max)
    End Function

    ''' <summary>
    ''' Widens this instance in place, each bound moving outward only, and raises Changed when a
    ''' bound moves.
    ''' </summary>
    Public Function ExtendRange(ByVal range As RangeR) As RangeR
        If range Is Nothing Then Throw New ArgumentNullException("range")
        If Me._min > range.Min Then
            Me.Min = range.Min
        End If
        If Me._max < range.Max Then
            Me.Max = range.Max
        End If
        ' Returns this same instance, modified in place, so a call can be chained or its result
        ' ignored.
        Return Me
    End Function

    ''' <summary>
    '''   Returns the range exponent.
    ''' </summary>
    Public Function GetExponent() As Integer
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min), Unary.Exponent(Me._max)))
    End Function

    ''' <summary>
    '''   Returns the range exponent.
    ''' </summary>
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Integer
        ' Passes the engineering-scale flag to Unary.Exponent for both bounds and keeps the larger
        ' result.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min, useEngineeringScale), Unary.Exponent(Me._max, useEngineeringScale)))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Me._min.GetHashCode Xor Me._max.GetHashCode
    End Function

    ''' <summary> Return the range of the values.</summary>
    Public Shared Function GetRange(ByVal values() As Double) As RangeR

        ' Nothing gives Unity (0,1); a non-empty array is needed past this point because element 0
        ' seeds both min and max.
        If values Is Nothing Then Return RangeR.Unity
        ' initialize min and max to the first value
        Dim value As Double
        Dim maxValue As Double
        Dim minValue As Double
        value = values(0)
        minValue = value
        maxValue = value
        ' One pass over every element; for {2.5, -1, 7} the result is (-1,7).
        For i As Integer = 0 To values.Length - 1
            value = values(i)
            If value < minValue Then
                minValue = value
            ElseIf value > maxValue Then
                maxValue = value
            End If
        Next i
        Return New RangeR(minValue, maxValue)
    End Function

    ''' <summary>
    ''' Sets min and max values.
    ''' </summary>
    Public Sub SetRange(ByVal minValue As Double, ByVal maxValue As Double)
        Me.Min = minValue
        ' Bounds are stored in the order given, without being swapped into order.
        Me.Max = maxValue
    End Sub

    ''' <summary> Returns a string representation of this range. </summary>
    Public Overrides Function ToString() As String
        ' Formats as "(min,max)", with each bound written in the current culture.
        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "({0},{1})", _
         Me._min.ToString(System.Globalization.CultureInfo.CurrentCulture), Me._max.ToString(System.Globalization.CultureInfo.CurrentCulture))
    End Function

#End Region

#Region " PROPERTIES "

    Public Property Changed() As Boolean
        Get
            Return Me._changed
        End Get
        Set(ByVal Value As Boolean)
            Me._changed = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter raises Changed only when the value differs from the stored one.
    ''' </summary>
    Public Property Max() As Double
        Get
            Return Me._max
        End Get
        Set(ByVal Value As Double)
            If Not Me._max.Equals(Value) Then
                Me._max = Value
                Me._changed = True
            End If
        End Set
    End Property

    Public ReadOnly Property Midrange() As Double
        Get
            ' Mean of the two bounds, for example (-2,4) gives 1.
            Return 0.5 * (Me._max + Me._min)
        End Get
    End Property

    Public Property Min() As Double
        Get
            Return Me._min
        End Get
        Set(ByVal Value As Double)
            If Not Me._min.Equals(Value) Then
                Me._min = Value
                Me._changed = True
            End If
        End Set
    End Property

    Public ReadOnly Property Range() As Double
        Get
            ' Max minus min; this is negative for Empty.
            Return Me._max - Me._min
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty range
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RangeR
        Get
            ' Inverted on purpose so that ExtendRange or GetRange-style accumulation starting from
            ' it takes the first real bounds.
            Return New RangeR(Double.MaxValue, Double.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Returns a unit range from 0 to 1.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As RangeR
        Get
            ' Returns a new instance each time, so the result can be modified freely.
            Return New RangeR(0, 1)
        End Get
    End Property

    ''' <summary>
    ''' Returns a zero range from 0 to zero.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As RangeR
        Get
            Return New RangeR(0, 0)
        End Get
    End Property

#End Region

End Class
''' <summary>
''' Defines a date and time range.
''' </summary>
Public Class RangeDateTime

#Region " DECLARATIONS "

    ''' <summary>
    ''' Raised by the Min and Max setters when a bound really changes, and cleared once the
    ''' constructor finishes.
    ''' </summary>
    Private _changed As Boolean
    Private _max As DateTime
    Private _min As DateTime

#End Region

#Region " CONSTRUCTORS "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="RangeDateTime"/> class.
    ''' </summary>
    ''' <param name="minValue">The minimum value.</param>
    ''' <param name="maxValue">The maximum value.</param>
    Public Sub New(ByVal minValue As DateTime, ByVal maxValue As DateTime)
        ' Bounds pass through the setters and the flag is then reset, so a new instance reports no
        ' change.
        Me.SetRange(minValue, maxValue)
        Me._changed = False
    End Sub
    Public Sub New(ByVal model As RangeDateTime)
        Me.New(model._min, model._max)
    End Sub

#End Region

#Region " OPERATORS "

    ''' <summary>
    ''' Inclusive at both instants, using DateTime ordering.
    ''' </summary>
    Public Function Contains(ByVal point As DateTime) As Boolean
        Return point >= Me._min AndAlso point <= Me._max
    End Function

    ''' <summary>
    ''' Tests whether a given point value is contained within this range.
    ''' </summary>
    Public Function Contains(ByVal point As DateTime, ByVal tolerance As DateTime) As Boolean
        Return point.Ticks >= Me._min.Ticks - tolerance.Ticks AndAlso point.Ticks <= Me._max.Ticks + tolerance.Ticks
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is RangeDateTime Then
            Return False
        End If
        Dim b As RangeDateTime = CType(obj, RangeDateTime)
        ' No tolerance here: both instants must match exactly for the ranges to be equal, and any
        ' other type or Nothing gives False.
        If b.Max <> Me._max OrElse b.Min <> Me._min Then
            Return False
        End If
        Return True
    End Function

    Public Overloads Function Equals(ByVal rangeCompared As RangeDateTime) As Boolean
        If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")
        ' Typed overload with an exact match on both bounds; Nothing throws instead of giving
        ' False.
        Return rangeCompared.Min.Equals(Me._min) And rangeCompared.Max.Equals(Me._max)
    End Function

    ''' <summary>
    ''' Moves min earlier and max later as needed and returns this same instance; for 08:00–09:00
    ''' extended by 07:30–08:30 the result is 07:30–09:00.
    ''' </summary>
    Public Function ExtendRange(ByVal range As RangeDateTime) As RangeDateTime
        If range Is Nothing Then Throw New ArgumentNullException("range")
        If Me._min > range.Min Then
            Me.Min = range.Min
        End If
        If Me._max < range.Max Then
            Me.Max = range.Max
        End If
        Return Me
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Me._min.GetHashCode Xor Me._max.GetHashCode
    End Function

    ''' <summary> Return the range of the values.</summary>
    Public Shared Function GetRange(ByVal values() As DateTime) As RangeDateTime

        ' Nothing gives Unity, which is built from the current clock, so the result depends on
        ' when it is called.
        If values Is Nothing Then Return RangeDateTime.Unity
        ' initialize min and max to the first value
        Dim value As DateTime
        Dim maxValue As DateTime
        Dim minValue As DateTime
        value = values(0)
        minValue = value
        maxValue = value
        For i As Integer = 0 To values.Length - 1
            value = values(i)
            ' The earliest value becomes min and the latest becomes max; the first element seeds
            ' both, so the array must not be empty.
            If value < minValue Then
                minValue = value
            ElseIf value > maxValue Then
                maxValue = value
            End If
        Next i
        Return New RangeDateTime(minValue, maxValue)
    End Function

    ''' <summary>
    ''' Sets min and max values.
    ''' </summary>
    ''' <param name="minValue">The minimum value.</param>
    ''' <param name="maxValue">The maximum value.</param>
    Public Sub SetRange(ByVal minValue As DateTime, ByVal maxValue As DateTime)
        Me.Min = minValue
        Me.Max = maxValue
    End Sub

    ''' <summary> Returns a string representation of this range. </summary>
    Public Overrides Function ToString() As String
        ' Both instants use the current culture's default date and time format inside "(min,max)".
        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "({0},{1})", Me._min.ToString(System.Globalization.CultureInfo.CurrentCulture), CType(Me._max.ToString(System.Globalization.CultureInfo.CurrentCulture), String))
    End Function

#End Region

#Region " PROPERTIES "

    Public Property Changed() As Boolean
        Get
            Return Me._changed
        End Get
        Set(ByVal Value As Boolean)
            Me._changed = Value
        End Set
    End Property

    Public Property Max() As DateTime
        Get
            Return Me._max
        End Get
        Set(ByVal Value As DateTime)
            ' DateTime.Equals compares ticks, so an assignment that only changes Kind does not
            ' count as a change.
            If Not Me._max.Equals(Value) Then
                Me._max = Value
                Me._changed = True
            End If
        End Set
    End Property
    Public Shared ReadOnly Property Midrange() As DateTime
        Get
            Throw New NotImplementedException
        End Get
    End Property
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

    Public ReadOnly Property Range() As TimeSpan
        Get
            ' The length of the range as a TimeSpan; it is negative when min is later than max.
            Return Me._max.Subtract(Me._min)
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty range
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RangeDateTime
        Get
            ' The latest possible min and the earliest possible max, so any extension replaces
            ' both bounds.
            Return New RangeDateTime(DateTime.MaxValue, DateTime.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Returns a unit range from Now to Now+1 second.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As RangeDateTime
        Get
            ' Reads the clock twice, so the width is one second plus whatever time passes between
            ' the two reads.
            Return New RangeDateTime(DateTime.Now, DateTime.Now.Add(TimeSpan.FromSeconds(1)))
        End Get
    End Property

    ''' <summary>
    ''' Returns a zero range from now to now.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As RangeDateTime
        Get
            ' Each bound reads the clock separately, so max can be a few ticks later than min.
            Return New RangeDateTime(DateTime.Now, DateTime.Now)
        End Get
    End Property

#End Region

End Class
''' <summary>
''' Defines a time span range.
''' </summary>
Public Class RangeTimeSpan

#Region " DECLARATIONS "

    ''' <summary>
    ''' Raised by the Min and Max setters on a real change and cleared at the end of construction.
    ''' </summary>
    Private _changed As Boolean
    Private _max As TimeSpan
    Private _min As TimeSpan

#End Region

#Region " CONSTRUCTORS "
    ''' <summary>
    ''' Initializes a new instance of the <see cref="RangeTimeSpan"/> class.
    ''' </summary>
    ''' <param name="minValue">The minimum value.</param>
    ''' <param name="maxValue">The maximum value.</param>
    Public Sub New(ByVal minValue As TimeSpan, ByVal maxValue As TimeSpan)
        ' SetRange raises the flag through the setters, and the next line clears it so a new range
        ' starts unchanged.
        Me.SetRange(minValue, maxValue)
        Me._changed = False
    End Sub

    Public Sub New(ByVal model As RangeTimeSpan)
        Me.New(model._min, model._max)
    End Sub

#End Region

#Region " OPERATORS "

    ''' <summary>
    ''' Tests if the specified value is within the range.
    ''' </summary>
    ''' <param name="point">The point.</param>
    Public Function Contains(ByVal point As DateTime) As Boolean
        Return point.Ticks >= Me._min.Ticks AndAlso point.Ticks <= Me._max.Ticks
    End Function

    ''' <summary>
    ''' Tests whether a given point value is contained within this range.
    ''' </summary>
    ''' <param name="point">The point.</param>
    ''' <param name="tolerance">The tolerance.</param>
    Public Function Contains(ByVal point As TimeSpan, ByVal tolerance As TimeSpan) As Boolean
        Return point.Subtract(Me._min.Subtract(tolerance)).Ticks >= 0 AndAlso Me.Max.Subtract(point.Subtract(tolerance)).Ticks >= 0
    End Function

    Public Overrides Function [Equals](ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not TypeOf obj Is RangeTimeSpan Then
            Return False
        End If
        Dim b As RangeTimeSpan = CType(obj, RangeTimeSpan)
        ' Exact match of both spans; And evaluates both sides.
        Return b.Max.Equals(Me._max) And b.Min.Equals(Me._min)
    End Function

    Public Overloads Function [Equals](ByVal rangeCompared As RangeTimeSpan) As Boolean
        If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")
        ' Throws on Nothing, unlike the Object overload, which returns False.
        Return rangeCompared.Min.Equals(Me._min) And rangeCompared.Max.Equals(Me._max)
    End Function

    ''' <summary>
    ''' Widens each bound outward and raises Changed when a bound moves; for 0–5 s extended by 2–8 s
    ''' the result is 0–8 s.
    ''' </summary>
    Public Function ExtendRange(ByVal range As RangeTimeSpan) As RangeTimeSpan
        If range Is Nothing Then Throw New ArgumentNullException("range")
        If Me._min > range.Min Then
            Me.Min = range.Min
        End If
        If Me._max < range.Max Then
            Me.Max = range.Max
        End If
        ' Return the extended source range.
        Return Me
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Me._min.GetHashCode Xor Me._max.GetHashCode
    End Function

    ''' <summary> Return the range of the values.</summary>
    Public Shared Function GetRange(ByVal values() As TimeSpan) As RangeTimeSpan

        ' Nothing gives the range 0 to 1 second; otherwise element 0 seeds both bounds, so the
        ' array must hold at least one value.
        If values Is Nothing Then Return RangeTimeSpan.Unity
        ' initialize min and max to the first value
        Dim value As TimeSpan
        Dim maxValue As TimeSpan
        Dim minValue As TimeSpan
        value = values(0)
        minValue = value
        maxValue = value
        For i As Integer = 0 To values.Length - 1
            value = values(i)
            If value < minValue Then
                minValue = value
            ElseIf value > maxValue Then
                maxValue = value
            End If
        Next i
        Return New RangeTimeSpan(minValue, maxValue)
    End Function

    ''' <summary>
    ''' Sets min and max values.
    ''' </summary>
    ''' <param name="minValue">The minimum value.</param>
    ''' <param name="maxValue">The maximum value.</param>
    Public Sub SetRange(ByVal minValue As TimeSpan, ByVal maxValue As TimeSpan)
        Me.Min = minValue
        Me.Max = maxValue
    End Sub

    ''' <summary> Returns a string representation of this range. </summary>
    Public Overrides Function ToString() As String
        ' TimeSpan.ToString gives the invariant "c" format, so the result looks like
        ' "(00:00:00,00:00:01)".
        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "({0},{1})", Me._min.ToString, Me._max.ToString)
    End Function

#End Region

#Region " PROPERTIES "

    Public Property Changed() As Boolean
        Get
            Return Me._changed
        End Get
        Set(ByVal Value As Boolean)
            Me._changed = Value
        End Set
    End Property

    Public Property Max() As TimeSpan
        Get
            Return Me._max
        End Get
        Set(ByVal Value As TimeSpan)
            ' The value is stored and the flag raised only when the new span differs from the
            ' stored one.
            If Not Me._max.Equals(Value) Then
                Me._max = Value
                Me._changed = True
            End If
        End Set
    End Property

    Public Shared ReadOnly Property Midrange() As TimeSpan
        Get
            Throw New NotImplementedException
        End Get
    End Property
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

    Public ReadOnly Property Range() As TimeSpan
        Get
            ' Max minus min; for Empty this is the most negative span.
            Return Me._max.Subtract(Me._min)
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty range
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RangeTimeSpan
        Get
            ' Inverted extremes, so the first extension replaces both bounds.
            Return New RangeTimeSpan(TimeSpan.MaxValue, TimeSpan.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Returns a unit range from 0 to 1 second.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As RangeTimeSpan
        Get
            ' Zero to one second, as a new instance on every call.
            Return New RangeTimeSpan(TimeSpan.Zero, TimeSpan.FromSeconds(1))
        End Get
    End Property

    ''' <summary>
    ''' Returns a zero range from 0 to zero.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As RangeTimeSpan
        Get
            ' Both bounds are TimeSpan.Zero, so only a zero span lies inside it.
            Return New RangeTimeSpan(TimeSpan.Zero, TimeSpan.Zero)
        End Get
    End Property

#End Region

End Class
