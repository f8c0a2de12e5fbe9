Imports System.Math

''' <summary>
''' Provides a data type, <see cref="RangeF">Float</see> range of <see cref="System.Single">Single-precision</see>
''' values and methods to set and compare arithmetic magnitudes of extents.
''' The class designation is RangeF.
''' </summary>
''' <remarks></remarks>
Public Class RangeF

#Region " METHODS "

    ''' <summary>
    ''' Returns true to indicate that the x value is contained in the range, inclusive of the range
    ''' boundaries.
    ''' </summary>
    ''' <param name="point">The <see cref="System.Single">value</see> to be tested for containment in the range.</param>
    ''' <returns>True if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As System.Single) As Boolean

        ' Written with Not and the inclusive tests so that a NaN point, which fails every
        ' comparison, is reported as outside the range.
        If Not (point >= Me._min) OrElse Not (point <= Me._max) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns true to indicate that the point is contained in the range, inclusive of the range
    ''' boundaries. The tolerance parameters allow the value to be "near" a boundary to be
    ''' considered in the range.
    ''' </summary>
    ''' <param name="point">The <see cref="System.Single">value</see> to be tested for containment in the range.</param>
    ''' <param name="tolerance">The allowance on each boundary of the range.</param>
    ''' <returns>True if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As System.Single, ByVal tolerance As System.Single) As Boolean

        ' The tolerance widens both ends; a NaN point or tolerance makes the result False.
        If Not (point >= Me._min - tolerance) OrElse Not (point <= Me._max + tolerance) Then
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Provides a strongly typed equality.
    ''' </summary>
    ''' <param name="obj"><see cref="Object">Object</see> to be compared</param>
    ''' <returns>True if the object has the same exact property values, false if not.</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        Dim compareRange As RangeF
        Dim sameValues As Boolean

        ' Nothing or another type returns False rather than throwing.
        If obj Is Nothing OrElse Not (TypeOf obj Is RangeF) Then
            Return False
        Else
            compareRange = CType(obj, RangeF)
            ' Equal when the sum of the absolute bound differences is below the fixed Single
            ' threshold, so ranges that differ by an ordinary amount are unequal.
            sameValues = Math.Abs(compareRange.Max - Me._max) + _
                Math.Abs(compareRange.Min - Me._min) < 1.4E-44F

        End If

        Return sameValues

    End Function

    ''' <summary>
    ''' Provides a strongly typed equality predicate.
    ''' </summary>
    Public Overloads Function Equals(ByVal rangeCompared As RangeF) As Boolean
        ' Unlike the Object overload, this one throws on Nothing and compares with
        ' Single.Equals, which is exact and treats NaN as equal to NaN.
        If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")

        Return (rangeCompared.Min.Equals(Me._min) And _
                rangeCompared.Max.Equals(Me._max))

    End Function

    ''' <summary>
    ''' Extended this range to encompass the target range.
    ''' </summary>
    ''' <param name="range">The range to extend.</param>
    Public Function ExtendRange(ByVal range As RangeF) As RangeF

        ' Extends this instance in place through the setters, so Changed is set only when a
        ' bound moves.
        If range Is Nothing Then Throw New ArgumentNullException("range")

        If Me._min > range.Min Then Me.Min = range.Min

        If Me._max < range.Max Then Me.Max = range.Max

        ' Returns this same instance.
        Return Me

    End Function

    ''' <summary>
    ''' Returns the exponent required to convert the value to an integer.
    ''' </summary>
    ''' <value>Returns the number of exponents required to convert the value to
    ''' an integer.</value>
    Public Function GetExponent() As Int32

        ' The larger of the Unary.Exponent results for Min and Max, converted to Int32.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min), Unary.Exponent(Me._max)))

    End Function

    ''' <summary>
    ''' Returns the exponent required to convert the value to an integer.
    ''' </summary>
    ''' <param name="useEngineeringScale">set to true if engineering scale (exponents
    ''' that are multiples of three: e.g., value -310 returns -3).</param>
    ''' <value>Returns the number of exponents required to convert the value to
    ''' an integer.</value>
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Int32

        ' Passes the engineering-scale flag to Unary.Exponent for both bounds and keeps the
        ' larger result.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min, useEngineeringScale), Unary.Exponent(Me._max, useEngineeringScale)))

    End Function

    ''' <summary>
    ''' Returns a unique hash value that can be used to quickly access <b>RangeF</b> structure.
    ''' </summary>
    ''' <returns>The hash value as <see cref="System.Int32">Int32</see>.</returns>
    Public Overrides Function GetHashCode() As System.Int32
        ' Xor of the two Single hashes; swapped bounds hash alike.
        Return Me._min.GetHashCode Xor Me._max.GetHashCode()
    End Function

    ''' <summary>
    ''' Setter used to set both the Min and Max coordinates.
    ''' </summary>
    ''' <param name="minValue">The setting for <see cref="Min">Min</see>.</param>
    ''' <param name="maxValue">The setting for <see cref="Max">Max</see>.</param>
    Public Sub SetRange(ByVal minValue As Single, ByVal maxValue As Single)

        ' Min first, then Max, with no ordering check.
        Me.Min = minValue
        Me.Max = maxValue

    End Sub

    ''' <summary>
    ''' Returns a string representation of the range in coordinate pair form <c>(min,max)</c>.
    ''' </summary>
    ''' <returns>Returns a coordinate pair string to represent the range <c>(min,max)</c>.</returns>
    Public Overrides Function ToString() As String

        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "({0},{1})", Me._min.ToString(System.Globalization.CultureInfo.CurrentCulture), _
        Me._max.ToString(System.Globalization.CultureInfo.CurrentCulture))

    End Function

#End Region

#Region " USER ACCESSIBLE PROPERTIES "


    ''' <summary>
    ''' Gets the range where max is less than min.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RangeF
        Get
            ' Min at the largest Single and Max at the most negative, so extending an Empty
            ' range adopts the other range's bounds.
            Return (New RangeF(System.Single.MaxValue, System.Single.MinValue))
        End Get
    End Property

    Public Shared Function GetRange(ByVal values As Single()) As RangeF
        ' Nothing gives the unit range. A non-null array needs at least one element, because
        ' the first element seeds the bounds.
        If values Is Nothing Then Return RangeF.Unity

        Dim minValue As Single = values(0)
        Dim maxValue As Single = minValue
        Dim value As Single

        ' For {2.5, -1, 4} the loop ends with (-1, 4). A NaN element fails both comparisons
        ' and is skipped unless it is the seed.
        For index As Int32 = 0 To values.Length - 1
            value = values(index)
            If value < minValue Then
                minValue = value
            ElseIf value > maxValue Then
                maxValue = value
            End If
        Next

        Return New RangeF(minValue, maxValue)

    End Function
    ''' <summary>
    ''' Gets the range that covers unity.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As RangeF
        Get
            ' The integer literals widen to Single; a new instance on every call.
            Return (New RangeF(0, 1))
        End Get
    End Property


    ''' <summary>
    ''' Gets the range that covers zero.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As RangeF
        Get
            ' A new instance on every call.
            Return (New RangeF(0.0F, 0.0F))
        End Get
    End Property


    ''' <summary>
    ''' Creates a new RangeF.
    ''' </summary>
    ''' <param name="minValue">The <see cref="Min">Min</see> <see cref="Single">value</see> 
    ''' for the range.</param>
    ''' <param name="maxValue">The <see cref="Max">Max</see> <see cref="Single"></see>
    ''' value for the range.</param>
    Public Sub New(ByVal minValue As Single, ByVal maxValue As Single)

        ' set the range
        Me.SetRange(minValue, maxValue)

        ' reset the changed flag
        Me._changed = False

    End Sub

    ''' <summary>
    ''' Creates a new RangeF by cloning the model.
    ''' </summary>
    ''' <param name="model"><see cref="RangeF">model</see> range.</param>
    Public Sub New(ByVal model As RangeF)

        ' The model must not be Nothing; the copy starts with Changed false.
        Me.New(model._min, model._max)

    End Sub

    ''' <summary>
    ''' Gets or sets the changed flag.  This flag is set to true any time the
    ''' range is changed by setting the private members directly.  Otherwise, this should be false.
    ''' </summary>
    ''' <value>true if the range is changed, false if not</value>
    ''' <remarks>The <see cref="Pane.Draw">Draw</see> method uses
    ''' this property to determine whether or not to reset the <see cref="Axis.Scale">Scale</see>
    ''' factors to fit the data.</remarks>
    Public Property Changed() As Boolean
        Get
            Return Me._changed
        End Get
        Set(ByVal Value As Boolean)
            Me._changed = Value
        End Set
    End Property
    ''' <summary>
    ''' Set by the setters on a real change and cleared by the constructors.
    ''' </summary>
    Private _changed As Boolean

    ''' <summary>
    ''' Gets or sets the maximum <see cref="System.Single">value</see> for this range.
    ''' </summary>
    ''' <value>Specifies or returns the maximum <see cref="System.Single">value</see>
    ''' for this range.</value>
    Public Property Max() As Single
        Get
            Return Me._max
        End Get
        Set(ByVal Value As Single)
            Dim newValue As Single = Value
            ' Single.Equals counts NaN as equal to NaN, so assigning NaN over NaN does not set
            ' Changed.
            If Me._max.Equals(newValue) Then Return
            Me._max = newValue
            Me._changed = True
        End Set
    End Property

    Private _max As Single

    ''' <summary>
    ''' Gets the midpoint of the range
    ''' </summary>
    Public ReadOnly Property Midrange() As Single
        Get
            ' Computed in Single; for (1,4) the result is 2.5.
            Return 0.5F * (Me._max + Me._min)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the minimum <see cref="System.Single">value</see> for this range.
    ''' </summary>
    ''' <value>Specifies or returns the minimum <see cref="System.Single">value</see>
    ''' for this range.</value>
    Public Property Min() As Single
        Get
            Return Me._min
        End Get
        Set(ByVal Value As Single)
            Dim newValue As Single = Value
            ' Same no-op rule as Max.
            If Me._min.Equals(newValue) Then Return
            Me._min = newValue
            Me._changed = True
        End Set
    End Property
    Private _min As Single

    ''' <summary>
    ''' Returns the size of the range which measured from the minimum single value to the maximum.
    ''' </summary>
    Public ReadOnly Property Range() As Single
        Get
            ' Negative for an Empty range.
            Return (Me._max - Me._min)
        End Get
    End Property

#End Region

End Class
