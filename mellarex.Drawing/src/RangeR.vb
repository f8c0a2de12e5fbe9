Imports System.Math

''' <summary>
''' Provides a data type, <see cref="RangeR">Real</see> range of <see cref="System.Double">double-precision</see>
''' values and methods to set and compare arithmetic magnitudes of extents.
''' The class designation is RangeR.
''' </summary>
Public Class RangeR
    Implements ICloneable

#Region " PUBLIC METHODS "

    ''' <summary>
    ''' Creates a deep copy of this instance.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone

        ' Goes through Copy, so a clone is a separate RangeR with the same bounds and a false
        ' Changed flag.
        Return Me.Copy()

    End Function

    ''' <summary>
    ''' Creates a new instance using the properties of this instance. 
    ''' </summary>
    Public Function Copy() As RangeR

        ' The copy constructor runs SetRange and then clears Changed, so the copy never
        ' carries over the source's Changed state.
        Return New RangeR(Me)

    End Function

    ''' <summary>
    ''' Returns true to indicate that the x value is contained in the range, inclusive of the range
    ''' boundaries.
    ''' </summary>
    ''' <param name="point">The <see cref="System.Double">value</see> to be tested for containment in the range.</param>
    ''' <returns>True if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As System.Double) As Boolean

        ' Written with Not so that a NaN point counts as outside. For (0,1), both 0 and 1 are
        ' contained.
        If Not (point >= Me._min) OrElse Not (point <= Me._max) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns true to indicate that the point is contained in the range, inclusive of the range
    ''' boundaries. The <paramref name="tolerance">tolerance parameters</paramref> allow the value to be "near"
    ''' a boundary to be considered in the range.
    ''' </summary>
    ''' <param name="point">The <see cref="System.Double">value</see> to be tested for containment in the range.</param>
    ''' <param name="tolerance">The allowance on each boundary of the range.</param>
    ''' <returns>True if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As System.Double, ByVal tolerance As System.Double) As Boolean

        ' The tolerance widens both ends. With (0,1) and a tolerance of 0.5, a point of 1.4 is
        ' contained.
        If Not (point >= Me._min - tolerance) OrElse Not (point <= Me._max + tolerance) Then
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Provides a strongly typed equality predicate.
    ''' </summary>
    ''' <param name="obj"><see cref="Object">Object</see> to be compared</param>
    ''' <returns>True if the object has the same exact property values, false if not.</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        Dim compareRange As RangeR
        Dim sameValues As Boolean

        ' Nothing or another type gives False.
        If obj Is Nothing OrElse Not (TypeOf obj Is RangeR) Then
            sameValues = False
        Else
            compareRange = CType(obj, RangeR)
            ' Equal only when the total absolute difference of the Double bounds is below
            ' System.Single.Epsilon, the smallest positive Single.
            sameValues = Math.Abs(compareRange.Max - Me._max) + _
                Math.Abs(compareRange.Min - Me._min) < System.Single.Epsilon

        End If

        Return sameValues

    End Function

    ''' <summary>
    ''' Provides a strongly typed equality predicate.
    ''' </summary>
    Public Overloads Function Equals(ByVal rangeCompared As RangeR) As Boolean
        ' This overload throws on Nothing and compares with Double.Equals, exactly.
        ' PlanarRangeR equality goes through it.
        If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")

        Return (rangeCompared.Min.Equals(Me._min) And _
                rangeCompared.Max.Equals(Me._max))

    End Function

    ''' <summary>
    ''' Extends this range to encompass the target range.
    ''' </summary>
    ''' <param name="range">The <see cref="RangeR">range</see> to extend.</param>
    ''' <returns></returns>
    Public Function ExtendRange(ByVal range As RangeR) As RangeR

        ' Changes this instance through the setters, so its Changed flag is set when a bound
        ' moves.
        If range Is Nothing Then Throw New ArgumentNullException("range")

        If Me._min > range.Min Then Me.Min = range.Min

        If Me._max < range.Max Then Me.Max = range.Max

        ' Returns a new copy rather than this instance. The copy's Changed flag is false,
        ' while this instance keeps its own flag.
        Return Me.Copy()

    End Function

    ''' <summary>
    ''' Returns the exponent required to convert the value to an integer.
    ''' </summary>
    ''' <value>Returns the number of exponents required to convert the value to
    ''' an integer.</value>
    Public Function GetExponent() As Integer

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
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As System.Int32

        ' Passes the engineering-scale flag to Unary.Exponent for both bounds and keeps the
        ' larger result.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min, useEngineeringScale), Unary.Exponent(Me._max, useEngineeringScale)))

    End Function


    ''' <summary>
    ''' Returns a unique hash value that can be used to quickly access <b>RangeR</b> structure.
    ''' </summary>
    ''' <returns>The hash value as <see cref="System.Int32">Int32</see>.</returns>
    Public Overrides Function GetHashCode() As System.Int32
        ' Xor of the Double hashes. Equal bounds under the exact overload give equal hashes.
        Return Me._min.GetHashCode Xor Me._max.GetHashCode()
    End Function

    ''' <summary>
    ''' Setter used to set both the Min and Max coordinates.
    ''' </summary>
    ''' <param name="minValue">The setting for <see cref="Min">Min</see>.</param>
    ''' <param name="maxValue">The setting for <see cref="Max">Max</see>.</param>
    Public Sub SetRange(ByVal minValue As System.Double, ByVal maxValue As System.Double)

        ' Min is set before Max, with no ordering check, so Empty can hold Max below Min.
        Me.Min = minValue
        Me.Max = maxValue

    End Sub

    ''' <summary>
    ''' Returns a string representation of the range in coordinate pair form <c>(min,max)</c>.
    ''' </summary>
    ''' <returns>Returns a coordinate pair string to represent the range <c>(min,max)</c>.</returns>
    Public Overrides Function ToString() As String

        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "({0},{1})", _
            Me._min.ToString(System.Globalization.CultureInfo.CurrentCulture), _
        Me._max.ToString(System.Globalization.CultureInfo.CurrentCulture))

    End Function

#End Region

#Region " PROPERTIES "


    ''' <summary>
    ''' Gets the range where max is less than min.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RangeR
        Get
            ' Double.MinValue is the most negative Double, so any ExtendRange adopts the other
            ' range's bounds.
            Return (New RangeR(System.Double.MaxValue, System.Double.MinValue))
        End Get
    End Property

    ''' <summary>
    ''' Gets the limits of the values.
    ''' </summary>
    Public Shared Function GetRange(ByVal values() As System.Double) As RangeR

        ' Nothing gives the unit range. A non-null array must hold at least one element,
        ' because the first element seeds the bounds.
        If values Is Nothing Then Return RangeR.Unity

        Dim minValue As System.Double = values(0)
        Dim maxValue As System.Double = minValue
        Dim value As System.Double

        ' For {3, -2, 8} the result is (-2, 8). A NaN element is skipped unless it is the
        ' first one.
        For index As Integer = 0 To values.Length - 1
            value = values(index)
            If value < minValue Then
                minValue = value
            ElseIf value > maxValue Then
                maxValue = value
            End If
        Next

        Return New RangeR(minValue, maxValue)

    End Function
    ''' <summary>
    ''' Gets the range that covers unity.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As RangeR
        Get
            ' A new instance covering 0 to 1 on every call.
            Return (New RangeR(0, 1))
        End Get
    End Property


    ''' <summary>
    ''' Gets the range that covers zero.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As RangeR
        Get
            ' A new instance on every call.
            Return (New RangeR(0.0, 0.0))
        End Get
    End Property

    ''' <summary>
    ''' Creates a new RangeR.
    ''' </summary>
    ''' <param name="minValue">The <see cref="Min">Min</see> <see cref="System.Double">value</see> 
    ''' for the range.</param>
    ''' <param name="maxValue">The <see cref="Max">Max</see> <see cref="System.Double"></see>
    ''' value for the range.</param>
    Public Sub New(ByVal minValue As System.Double, ByVal maxValue As System.Double)


        ' set the range
        Me.SetRange(minValue, maxValue)

        ' reset the changed flag
        Me._changed = False

    End Sub

    ''' <summary>
    ''' Creates a new RangeR by cloning the model.
    ''' </summary>
    ''' <param name="model">The <see cref="RangeR">model</see> range.</param>
    ''' 
    Public Sub New(ByVal model As RangeR)

        ' Reads the model's fields directly, so the model must not be Nothing. Copy and Clone
        ' both come through here.
        Me.New(model._min, model._max)

    End Sub

    ''' <summary>
    ''' Gets or sets the changed flag.  This flag is set to true any time the
    ''' range is changed by setting the private members directly.  Otherwise, this should be false.
    ''' </summary>
    ''' <value>True if the range is changed, false if not</value>
    ''' <remarks>The <see cref="Pane.Draw">Pane.Draw</see> method uses
    ''' this property to determine whether or not to reset the <see cref="Axis">Axis.Scale</see>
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
    ''' Set by the Min and Max setters when a value really changes, and cleared only by the
    ''' constructors or through Changed.
    ''' </summary>
    Private _changed As Boolean

    ''' <summary>
    ''' Gets or sets the maximum <see cref="System.Double">value</see> for this range.
    ''' </summary>
    ''' <value>Specifies or returns the maximum <see cref="System.Double">value</see>
    ''' for this range.</value>
    Public Property Max() As System.Double
        Get
            Return Me._max
        End Get
        Set(ByVal Value As System.Double)
            Dim newValue As Double = Value
            ' Assigning the current value again is ignored, so Changed stays as it was.
            If Me._max.Equals(newValue) Then Return
            Me._max = Value
            Me._changed = True
        End Set
    End Property
    Private _max As System.Double

    ''' <summary>
    ''' Gets the midpoint of the range.
    ''' </summary>
    Public ReadOnly Property Midrange() As System.Double
        Get
            ' Halves the sum; for (2,5) the midpoint is 3.5.
            Return 0.5 * (Me._max + Me._min)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the minimum <see cref="System.Double">value</see> for this range.
    ''' </summary>
    ''' <value>Specifies or returns the minimum <see cref="System.Double">value</see>
    ''' for this range.</value>
    Public Property Min() As Double
        Get
            Return Me._min
        End Get
        Set(ByVal Value As Double)
            Dim newValue As Double = Value
            ' Same no-op rule as Max.
            If Me._min.Equals(newValue) Then Return
            Me._min = Value
            Me._changed = True
        End Set
    End Property
    Private _min As System.Double

    ''' <summary>
    ''' Returns the size of the range which measured from the minimum <see cref="System.Double">double value</see> to the maximum.
    ''' </summary>
    Public ReadOnly Property Range() As System.Double
        Get
            ' Max minus Min; negative for an Empty range.
            Return (Me._max - Me._min)
        End Get
    End Property

#End Region

End Class
