''' <summary>
''' Provides a <see cref="Int32">32-bit integer</see> range of values and methods
''' to set and compare arithmetic magnitudes of extents.  It is not a discrete set of numbers,
''' for example, Int32 range of 0, 2 contains the value 1, even though 1 is not
''' explicitly stated as a member of the collection.  The class designation is RangeI.
''' </summary>
''' <remarks>
''' <para>The facilities provided by this class constitute a
''' value type that represents a range of integer values from Min to Max.</para>
''' </remarks>
Public Class RangeI

#Region " METHODS "

    ''' <summary>
    ''' Returns true to indicate that the x value is contained in the range, inclusive of the range
    ''' boundaries.
    ''' </summary>
    ''' <param name="point">The <see cref="Int32">value</see> to be tested for containment in the range.</param>
    ''' <returns>True if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As Int32) As Boolean

        ' Inclusive at both ends. For the range (0,2), the points 0, 1 and 2 are contained and
        ' 3 is not.
        If point < Me._min OrElse point > Me._max Then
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
    ''' <param name="point">The <see cref="Int32">value</see> to be tested for containment in the range.</param>
    ''' <param name="tolerance">The allowance on each boundary of the range.</param>
    ''' <returns>True if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As Int32, ByVal tolerance As Int32) As Boolean

        ' The tolerance widens both ends. With (0,2) and a tolerance of 1, the points -1
        ' through 3 are contained.
        If point < Me._min - tolerance OrElse point > Me._max + tolerance Then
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

        Dim compareRange As RangeI

        ' Nothing or another type returns False here, while the strongly typed overload throws
        ' on Nothing.
        If obj Is Nothing OrElse Not (TypeOf obj Is RangeI) Then
            Return False
        End If
        compareRange = CType(obj, RangeI)
        ' Bounds must match exactly; the Changed flag is not compared.
        If compareRange.Max <> Me._max OrElse compareRange.Min <> Me._min Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Provides a strongly typed equality predicate.
    ''' </summary>
    ''' <param name="rangeCompared">The instance to test for equality.</param>
    '''<return> true if the ranges are equal, false if they are not.</return>
    Public Overloads Function Equals(ByVal rangeCompared As RangeI) As Boolean
        ' Passing Nothing to the strongly typed overload throws ArgumentNullException instead
        ' of returning False.
        If rangeCompared Is Nothing Then Throw New ArgumentNullException("rangeCompared")

        Return (rangeCompared.Min.Equals(Me._min) And _
                rangeCompared.Max.Equals(Me._max))

    End Function

    ''' <summary>
    ''' Extended this range to encompass the target range.
    ''' </summary>
    ''' <param name="range">The range to extend.</param>
    Public Function ExtendRange(ByVal range As RangeI) As RangeI

        ' Changes this instance, not a copy.
        If range Is Nothing Then Throw New ArgumentNullException("range")

        ' Goes through the property setters, so Changed becomes true only when a bound
        ' actually moves.
        If Me._min > range.Min Then Me.Min = range.Min

        If Me._max < range.Max Then Me.Max = range.Max

        ' Returns this same instance, which allows chained calls, unlike RangeR which returns
        ' a copy.
        Return Me

    End Function

    ''' <summary>
    ''' Returns the exponent required to convert the value to an integer.
    ''' </summary>
    ''' <value>Returns the number of exponents required to convert the value to
    ''' an integer.</value>
    Public Function GetExponent() As Int32

        ' Takes the larger of the Unary.Exponent results for the two bounds.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min), Unary.Exponent(Me._max)))

    End Function

    ''' <summary>
    ''' Returns the exponent required to convert the value to an integer.
    ''' </summary>
    ''' <param name="useEngineeringScale">set to true if engineering scale (exponents
    ''' that are multiples of three: e.g., value -310 returns 3).</param>
    ''' <value>Returns the number of exponents required to convert the value to
    ''' an integer.</value>
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Int32

        ' Same as GetExponent, with the engineering-scale flag passed to Unary.Exponent for
        ' both bounds.
        Return Convert.ToInt32(Math.Max(Unary.Exponent(Me._min, useEngineeringScale), Unary.Exponent(Me._max, useEngineeringScale)))

    End Function

    ''' <summary>
    ''' Returns a unique hash value that can be used to quickly access <b>RangeI</b> structure.
    ''' </summary>
    ''' <returns>The hash value as <see cref="Int32">Int32</see>.</returns>
    Public Overrides Function GetHashCode() As Int32
        ' Xor of the two bound hashes, so (1,2) and (2,1) hash alike; equality still depends
        ' on the order.
        Return Me._min.GetHashCode Xor Me._max.GetHashCode()
    End Function

    ''' <summary>
    ''' Setter used to set both the Min and Max coordinates.
    ''' </summary>
    ''' <param name="minValue">The setting for <see cref="Min">Min</see>.</param>
    ''' <param name="maxValue">The setting for <see cref="Max">Max</see>.</param>
    Public Sub SetRange(ByVal minValue As Int32, ByVal maxValue As Int32)

        ' Min is set before Max. Neither value is checked against the other, so Max may end
        ' below Min, as Empty relies on.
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
    Public Shared ReadOnly Property Empty() As RangeI
        Get
            ' Min is at the top of the Int32 range and Max at the bottom, so the first
            ' ExtendRange adopts the other range's bounds.
            Return (New RangeI(System.Int32.MaxValue, -System.Int32.MaxValue))
        End Get
    End Property

    Public Shared Function GetRange(ByVal values As Int32()) As RangeI
        ' Nothing gives the unit range. A non-null array must hold at least one element,
        ' because the first element is read before the loop.
        If values Is Nothing Then Return RangeI.Unity

        Dim minValue As Int32 = values(0)
        Dim maxValue As Int32 = minValue
        Dim value As Int32

        ' Starting the loop at index 0 re-reads the seed harmlessly. For {3, -1, 7} the result
        ' is (-1, 7).
        For index As Int32 = 0 To values.Length - 1
            value = values(index)
            If value < minValue Then
                minValue = value
            ElseIf value > maxValue Then
                maxValue = value
            End If
        Next

        ' The new range's Changed flag is false.
        Return New RangeI(minValue, maxValue)

    End Function
    ''' <summary>
    ''' Gets the range that covers unity.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As RangeI
        Get
            ' A new instance on every call, so callers may change it freely.
            Return (New RangeI(0, 1))
        End Get
    End Property


    ''' <summary>
    ''' Gets the range that covers zero.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As RangeI
        Get
            ' A new instance on every call.
            Return (New RangeI(0, 0))
        End Get
    End Property


    ''' <summary>
    ''' Creates a new RangeI.
    ''' </summary>
    ''' <param name="minValue">The <see cref="Min">Min</see> <see cref="Integer">value</see> 
    ''' for the range.</param>
    ''' <param name="maxValue">The <see cref="Max">Max</see> <see cref="Integer"></see>
    ''' value for the range.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal minValue As Int32, ByVal maxValue As Int32)

        ' set the range
        Me.SetRange(minValue, maxValue)

        ' reset the changed flag
        Me._changed = False

    End Sub

    ''' <summary>
    ''' Creates a new RangeI by cloning the model.
    ''' </summary>
    ''' <param name="model"><see cref="RangeI">model</see> range.</param>
    '''
    Public Sub New(ByVal model As RangeI)

        ' Reads the model's fields directly, so the model must not be Nothing. The copy's
        ' Changed flag is false whatever the model's flag was.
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
    ''' Set by the Min and Max setters on a real change, cleared by the constructors, and
    ''' otherwise changed only through Changed.
    ''' </summary>
    Private _changed As Boolean

    ''' <summary>
    ''' Gets or sets the maximum integer value for this range.
    ''' </summary>
    ''' <value>Specifies or returns the maximum integer value for this range.</value>
    Public Property Max() As Int32
        Get
            Return Me._max
        End Get
        Set(ByVal Value As Int32)
            Dim newValue As Int32 = Value
            ' Setting the current value again is ignored and leaves Changed unchanged.
            If Me._max.Equals(newValue) Then Return
            Me._max = Value
            Me._changed = True
        End Set
    End Property
    Private _max As Int32

    ''' <summary>
    ''' Gets the midpoint of the range
    ''' </summary>
    Public ReadOnly Property Midrange() As Int32
        Get
            ' Integer division truncates toward zero: (0,3) gives 1 and (-3,0) gives -1.
            Return (Me._max + Me._min) \ 2
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the minimum integer value for this range.
    ''' </summary>
    ''' <value>Specifies or returns the minimum integer value for this range.</value>
    Public Property Min() As Int32
        Get
            Return Me._min
        End Get
        Set(ByVal Value As Int32)
            Dim newValue As Int32 = Value
            ' Same no-op rule as Max: Changed is set only when the value differs.
            If Me._min.Equals(newValue) Then Return
            Me._min = Value
            Me._changed = True
        End Set
    End Property
    Private _min As Int32

    ''' <summary>
    ''' Returns the size of the range which measured from the minimum integer value to the maximum.
    ''' </summary>
    Public ReadOnly Property Range() As Int32
        Get
            ' Max minus Min; negative when Max is below Min. For Empty the difference is beyond
            ' what Int32 can hold, and the checked subtraction throws OverflowException.
            Return (Me._max - Me._min)
        End Get
    End Property


#End Region

End Class
