''' <summary>
''' Provides a data type, <see cref="PlanarRangeR">2D range</see> of <see cref="System.Double"></see> values
''' and methods to set and compare two-dimensional extents.
''' The class designation is PlanarRangeR.
''' </summary>
Public Structure PlanarRangeR

#Region " USER ACCESSIBLE METHODS "

    ''' <summary>
    ''' Returns true to indicate that the point is contained in the range, inclusive of the range
    ''' boundaries.
    ''' </summary>
    ''' <param name="point">The <see cref="PointF">point</see> to be tested for containment in the range.</param>
    ''' <returns>true if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As PointF) As Boolean

        ' Both axes must contain their coordinate. Each Single is widened to Double and tested
        ' inclusively by RangeR. A structure created with New PlanarRangeR() has Nothing
        ' ranges, so containment needs a range from a constructor or from Empty, Unity or
        ' Zero.
        If Not Me._x.Contains(CType(point.X(), Double)) _
                OrElse Not Me._y.Contains(CType(point.Y(), Double)) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns true to indicate that the point is contained in the range, inclusive of the range
    ''' boundaries.  The tolerance parameters allow the point to be "near" a boundary to be
    ''' considered in the range.
    ''' </summary>
    ''' <param name="point">The <see cref="PointF"></see> to be tested for containment in the range.</param>
    ''' <param name="tolerance">The <see cref="SizeF"></see> allowance on each boundary of the range.</param>
    ''' <returns>true if the point is within the range, false if not.</returns>
    Public Function Contains(ByVal point As PointF, ByVal tolerance As SizeF) As Boolean

        ' The width of the tolerance widens the X range on both sides and the height widens
        ' the Y range. With X = (0,10) and a width of 1, an x of 10.5 is still contained.
        If Not Me._x.Contains(CType(point.X, Double), CType(tolerance.Width(), Double)) _
                OrElse Not Me._y.Contains(CType(point.Y, Double), CType(tolerance.Height(), Double)) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Extends this range to encompass the target range.
    ''' </summary>
    ''' <param name="range">The test <see cref="PlanarRangeR"></see> to be tested.</param>
    ''' <returns>The extended range.</returns>
    Public Function ExtendRange(ByVal range As PlanarRangeR) As PlanarRangeR

        ' RangeR.ExtendRange changes the referenced RangeR objects in place. Because RangeR is
        ' a class, any copy of this structure that shares those objects sees the extension
        ' too.
        Me._x.ExtendRange(range.X)
        Me._y.ExtendRange(range.Y)

        ' Returns a copy of the structure that still refers to the same two RangeR objects.
        Return Me

    End Function

    ''' <summary>
    ''' Provides a strongly typed equality predicate.
    ''' </summary>
    ''' <param name="obj">The instance to test for equality</param>
    ''' <returns>True if the ranges are equal, false if they are not.</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        ' A boxed value of another type or Nothing is unequal; only a boxed PlanarRangeR is
        ' compared.
        If obj Is Nothing OrElse Not TypeOf obj Is PlanarRangeR Then
            Return False
        End If

        Dim range As PlanarRangeR = CType(obj, PlanarRangeR)
        ' The RangeR arguments select the strongly typed RangeR.Equals overload, which
        ' compares bounds exactly and throws if this structure's range is Nothing. And
        ' evaluates both sides.
        Return (range.X.Equals(Me._x) And range.Y.Equals(Me._y))

    End Function

    ''' <summary>
    ''' Provides a strongly typed equality predicate.
    ''' </summary>
    ''' <param name="compared">The instance to test for equality</param>
    ''' <returns>True if the ranges are equal, false if they are not.</returns>
    Overloads Function Equals(ByVal compared As PlanarRangeR) As Boolean

        ' Same exact comparison as above, without the type check.
        Return (compared.X.Equals(Me._x) And compared.Y.Equals(Me._y))

    End Function

    ''' <summary>
    ''' Returns a unique hash value.
    ''' </summary>
    ''' <returns>The hash value as <see cref="Integer"></see></returns>
    Public Overrides Function GetHashCode() As Integer

        ' Combines the two RangeR hashes with Xor, so swapping the X and Y ranges gives the
        ' same hash.
        Return Me._x.GetHashCode Xor Me._y.GetHashCode()

    End Function

    ''' <summary>
    ''' Provides the ability to access the range values with a combined setter.
    ''' </summary>
    ''' <param name="x">The range of <see cref="Double">X-Axis</see> values</param>
    ''' <param name="y">The range of <see cref="Double">Y-Axis</see> values</param>
    Public Sub SetPlanarRange(ByVal x As RangeR, ByVal y As RangeR)
        ' Stores the references as given, so the structure shares these RangeR objects with
        ' the caller.
        Me._x = x
        Me._y = y
    End Sub

    ''' <summary>
    ''' Returns a string representation of the range in the form <c>[x,y]</c>.
    ''' </summary>
    ''' <returns>Returns a string to represent the range <c>[x,y]</c></returns>
    Public Overrides Function ToString() As String

        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "[{0},{1}]", _
        Me._x.ToString(), Me._y.ToString())

    End Function

#End Region

#Region " USER ACCESSIBLE PROPERTIES "


    Public Shared ReadOnly Property Empty() As PlanarRangeR
        Get
            ' Each call builds new RangeR objects, so extending the result cannot affect later
            ' calls. An empty range has Min above Max, so extending it adopts the other
            ' range's bounds.
            Return New PlanarRangeR(RangeR.Empty, RangeR.Empty)
        End Get
    End Property
    ''' <summary>
    ''' Gets the range of PointS in a data set
    ''' </summary>
    Public Shared Function GetRange(ByVal x() As Double, ByVal y() As Double, ByVal ignoreInitial As Boolean) As PlanarRangeR

        ' Missing or empty arrays yield the unit range rather than an exception.
        If x Is Nothing OrElse y Is Nothing OrElse x.Length = 0 OrElse y.Length = 0 Then Return PlanarRangeR.Unity

        ' Only index pairs up to the shorter array are examined; extra values in the longer
        ' array are ignored.
        Dim estimatedPoints As Integer = Convert.ToInt32(Math.Min(x.Length, y.Length))

        ' The bounds start from the first pair and restart from the first pair that is not
        ' skipped; the first pair remains the result only when every pair is skipped.
        Dim seeded As Boolean = False
        Dim yValue As Double = y(0)
        Dim xValue As Double = x(0)
        Dim minValueX As Double = xValue
        Dim minValueY As Double = yValue
        Dim maxValueX As Double = xValue
        Dim maxValueY As Double = yValue

        ' For x = {1,2,3} and y = {4, Double.MaxValue, 2} with the flag off, the second pair
        ' is skipped and the result is X (1,3), Y (2,4).
        For index As Integer = 0 To estimatedPoints - 1

            yValue = y(index)
            xValue = x(index)
            ' While the flag is set, leading pairs whose y is 0 or Double.MaxValue are
            ' skipped. The first y that is neither clears the flag for all remaining pairs.
            ' Because the parameter is ByVal, the caller's value is not changed.
            If ignoreInitial AndAlso (yValue <> 0 AndAlso yValue <> System.Double.MaxValue) _
                    Then ignoreInitial = False

            If Not ignoreInitial Then
                ' A pair with either coordinate at Double.MaxValue is always left out of the
                ' bounds, whatever the flag.
                If xValue <> System.Double.MaxValue AndAlso yValue <> System.Double.MaxValue Then
                    If Not seeded Then
                        minValueX = xValue : maxValueX = xValue
                        minValueY = yValue : maxValueY = yValue
                        seeded = True
                    End If
                    ' ElseIf is enough because a value cannot be both below the current
                    ' minimum and above the current maximum.
                    If xValue < minValueX Then
                        minValueX = xValue
                    ElseIf xValue > maxValueX Then
                        maxValueX = xValue
                    End If
                    If yValue < minValueY Then
                        minValueY = yValue
                    ElseIf yValue > maxValueY Then
                        maxValueY = yValue
                    End If
                End If
            End If

        Next

        ' Returns new RangeR objects, whose Changed flags are false.
        Return New PlanarRangeR(New RangeR(minValueX, maxValueX), New RangeR(minValueY, maxValueY))

    End Function

    ''' <summary>
    ''' Gets the range that covers 0 to 1 on both X and Y
    ''' </summary>
    Public Shared ReadOnly Property Unity() As PlanarRangeR
        Get
            ' New objects on every call, each covering 0 to 1.
            Return New PlanarRangeR(RangeR.Unity, RangeR.Unity)
        End Get
    End Property


    ''' <summary>
    ''' Gets the range that covers 0 to 0 on both X and Y
    ''' </summary>
    Public Shared ReadOnly Property Zero() As PlanarRangeR
        Get
            ' New objects on every call, each with Min and Max at 0.
            Return New PlanarRangeR(RangeR.Zero, RangeR.Zero)
        End Get
    End Property


    ''' <summary>
    ''' Provides the ability to create a range from an existing range.
    ''' </summary>
    ''' <param name="model">a <see cref="PlanarRangeR"></see> to clone.</param>
    Public Sub New(ByVal model As PlanarRangeR)

        ' Copies the references, not the ranges, so the new structure and the model share the
        ' same RangeR objects.
        Me._x = model._x
        Me._y = model._y

    End Sub

    ''' <summary>
    ''' Provides the ability to create a range from the specific values.
    ''' </summary>
    ''' <param name="x">The range of <see cref="Double">X-Axis</see> values</param>
    ''' <param name="y">The range of <see cref="Double">Y-Axis</see> values</param>
    Public Sub New(ByVal x As RangeR, ByVal y As RangeR)

        ' Runs through SetPlanarRange, so the given RangeR references are stored as they are.
        Me.SetPlanarRange(x, y)

    End Sub

    ''' <summary>
    ''' Nothing in a default structure; every member that reads it needs a constructed range.
    ''' </summary>
    Private _x As RangeR

    ''' <summary>
    ''' The range of <see cref="Double">X-Axis</see> values.
    ''' </summary>
    ''' <Property Name="X"></Property>
    ''' <value>Returns the range of <see cref="Double">X-Axis</see>
    ''' values.</value>
    Public Property X() As RangeR
        Get
            Return Me._x
        End Get
        Set(ByVal Value As RangeR)
            Me._x = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in a default structure, like _x.
    ''' </summary>
    Private _y As RangeR

    ''' <summary>
    ''' Provides and sets the range of <see cref="Double">Y axis</see> values.
    ''' </summary>
    Public Property Y() As RangeR
        Get
            Return Me._y
        End Get
        Set(ByVal Value As RangeR)
            Me._y = Value
        End Set
    End Property

#End Region

End Structure
