''' <summary>
''' Mutable integer coordinate pair. The X and Y setters raise the Changed flag only when a value
''' really differs, so callers can skip work until a coordinate moves. Callers can also reset
''' Changed once that work is done.
''' </summary>
Public Class PointI

#Region " CONSTRUCTORS "

    ''' <summary>
    ''' Constructor for points in 2-D space (coordinate pair).
    ''' </summary>
    ''' <param name="x">       The x-coordinate. </param>
    ''' <param name="y">       The y-coordinate. </param>
    Public Sub New(ByVal x As Integer, ByVal y As Integer)
        ' Fields start at zero, so New PointI(0, 5) leaves X alone but flags the Y assignment; a
        ' fresh point still always starts with Changed False.
        Me.SetPoint(x, y)
        ' clear the change flag set by assigning the coordinates
        _changed = False
    End Sub

    ''' <summary>
    ''' Creates a replicate of a coordinate pair
    ''' </summary>
    ''' <param name="model">   Another coordinate pair. </param>
    Public Sub New(ByVal model As PointI)
        ' Reads the model's private fields directly and delegates to the coordinate constructor.
        ' The copy shares no state with the model and starts unchanged even when the model's
        ' Changed is True. A Nothing model raises NullReferenceException here.
        Me.New(model._x, model._y)
    End Sub

#End Region

#Region " SHARED "

    ''' <summary>
    ''' Returns a new instance on every call, so a caller can move the returned point without
    ''' altering what later callers of Zero receive.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As PointI
        Get
            Return New PointI(0, 0)
        End Get
    End Property

    ''' <summary>
    ''' Same fresh-instance rule as Zero, with both coordinates set to one.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As PointI
        Get
            Return New PointI(1, 1)
        End Get
    End Property

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Determines if two points are equal.
    ''' </summary>
    ''' <param name="obj">     The compared point. </param>
    ''' <returns>
    ''' <c>True</c> if both have the same coordinates.
    ''' </returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Only another PointI can match; a PointF or PointR holding the same numbers, or Nothing,
        ' yields False rather than an exception.
        If obj Is Nothing OrElse Not (TypeOf obj Is PointI) Then Return False
        Dim p As PointI = DirectCast(obj, PointI)

        ' Compares the other point's properties against this point's fields. Changed plays no
        ' part, so two points with equal coordinates stay equal whatever their change history.
        If p.Y <> _y OrElse p.X <> _x Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Determines if two points are equal.
    ''' </summary>
    ''' <param name="pointCompared">   The compared point. </param>
    ''' <returns>
    ''' <c>True</c> if both have the same coordinates.
    ''' </returns>
    Public Overloads Function Equals(ByVal pointCompared As PointI) As Boolean
        ' Unlike the Object overload, a Nothing argument is an error here rather than a False
        ' result.
        If pointCompared Is Nothing Then Throw New ArgumentNullException("pointCompared")
        ' Both comparisons are always evaluated, and the result is True only when X and Y both
        ' match.
        Return pointCompared.X.Equals(_x) And pointCompared.Y.Equals(_y)
    End Function

    ''' <summary>
    ''' Gets the maximum order of either coordinate.
    ''' </summary>
    ''' <returns>
    ''' The largest exponent of the two coordinates
    ''' </returns>
    Public Function GetExponent() As Integer
        ' Asks Unary.Exponent for each coordinate separately and keeps the larger, so a point such
        ' as (5, 2000) reports the exponent computed for 2000.
        Return System.Convert.ToInt32(Math.Max(Unary.Exponent(_x), Unary.Exponent(_y)))
    End Function

    ''' <summary>
    ''' Gets the maximum order of either coordinate.
    ''' </summary>
    ''' <param name="useEngineeringScale"> When true, uses engineering scale;
    '''                                    otherwise, used scientific scale. </param>
    ''' <returns>
    ''' The largest exponent of the two coordinates
    ''' </returns>
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Integer
        ' Passes the same scale choice to both Unary.Exponent calls, so the two coordinates are
        ' judged on one scale before the larger result is taken.
        Return System.Convert.ToInt32(Math.Max(Unary.Exponent(_x, useEngineeringScale), _
           Unary.Exponent(_y, useEngineeringScale)))
    End Function

    ''' <summary>
    ''' Returns a hash code for the coordinate pair.
    ''' </summary>
    ''' <returns>A hash code for a coordinate pair.</returns>
    Public Overrides Function GetHashCode() As Integer
        ' An Integer hashes to its own value, so (3, 5) gives 3 Xor 5 = 6. Equal points always
        ' hash alike, but swapped pairs such as (5, 3) collide, and every point with X = Y hashes
        ' to 0.
        Return _x.GetHashCode Xor _y.GetHashCode
    End Function

    ''' <summary>
    ''' Sets the coordinate values based on the given pair
    ''' </summary>
    ''' <param name="x">       The x. </param>
    ''' <param name="y">       The y. </param>
    Public Sub SetPoint(ByVal x As Integer, ByVal y As Integer)
        ' Assigns through the properties rather than the fields so Changed is raised when either
        ' coordinate differs; assigning the current values leaves the flag as it was.
        Me.X = x
        Me.Y = y
    End Sub

    ''' <summary>
    ''' Return a string in parentheses delimited by commas.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Produces text such as "(3,5)" for display, with each coordinate formatted by the current
        ' culture.
        Return String.Format(Globalization.CultureInfo.CurrentCulture, _
           "({0},{1})", _
           _x.ToString(Globalization.CultureInfo.CurrentCulture), _
           _y.ToString(Globalization.CultureInfo.CurrentCulture))
    End Function

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Tagging value.  A true value indicates that either coordinate has changed after
    ''' creation. This is used to plot curves only when there are changes.
    ''' </summary>
    Private _changed As Boolean
    ''' <summary>
    ''' The coordinate setters only ever set this True; it returns to False only through the
    ''' constructor or a caller writing it.
    ''' </summary>
    Public Property Changed() As Boolean
        Get
            Return _changed
        End Get
        Set(ByVal value As Boolean)
            _changed = value
        End Set
    End Property

    ''' <summary>
    ''' The x coordinate of a coordinate pair
    ''' </summary>
    Private _x As Integer
    Public Property X() As Integer
        Get
            Return _x
        End Get
        Set(ByVal Value As Integer)
            ' Writes and flags only on a real difference, so repeated assignments of the same X
            ' never mark the point as changed.
            If Not _x.Equals(Value) Then
                _x = Value
                _changed = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The y coordinate of a coordinate pair
    ''' </summary>
    Private _y As Integer
    Public Property Y() As Integer
        Get
            Return _y
        End Get
        Set(ByVal Value As Integer)
            ' Same rule for Y: an unchanged value is ignored and leaves Changed as it was.
            If Not _y.Equals(Value) Then
                _y = Value
                _changed = True
            End If
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Single-precision counterpart of PointI with the same change tracking, equality and copying
''' rules; only the coordinate type differs.
''' </summary>
Public Class PointF

#Region " CONSTRUCTORS "

    Public Sub New(ByVal x As Single, ByVal y As Single)
        ' Fields start at 0.0, so only non-zero arguments trip the flag before it is cleared; New
        ' PointF(0, 0) never sets it at all.
        Me.SetPoint(x, y)
        ' clear the change flag set by assigning the coordinates
        _changed = False
    End Sub

    ''' <summary>
    ''' Creates a replicate of a coordinate pair
    ''' </summary>
    ''' <param name="model">   Another coordinate pair. </param>
    Public Sub New(ByVal model As PointF)
        ' Copies the model's private fields into a new, independent point whose Changed starts
        ' False; passing Nothing raises NullReferenceException.
        Me.New(model._x, model._y)
    End Sub

#End Region

#Region " SHARED "

    ''' <summary>
    ''' Hands out a new point on each call, so mutating one Zero result never affects another.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As PointF
        Get
            Return New PointF(0, 0)
        End Get
    End Property

    ''' <summary>
    ''' Fresh instance per call with both coordinates at one.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As PointF
        Get
            Return New PointF(1, 1)
        End Get
    End Property

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Determines if two points are equal.
    ''' </summary>
    ''' <param name="obj">     The compared point. </param>
    ''' <returns>
    ''' <c>True</c> if both have the same coordinates.
    ''' </returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Accepts only PointF, so a PointI(1, 1) compared with PointF(1, 1) returns False.
        If obj Is Nothing OrElse Not (TypeOf obj Is PointF) Then Return False
        Dim p As PointF = DirectCast(obj, PointF)

        ' Exact floating-point comparison with no tolerance, so coordinates differing only in the
        ' last bit count as different points.
        If p.Y <> _y OrElse p.X <> _x Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Determines if two points are equal.
    ''' </summary>
    ''' <param name="pointCompared">   The compared point. </param>
    ''' <returns>
    ''' <c>True</c> if both have the same coordinates.
    ''' </returns>
    Public Overloads Function Equals(ByVal pointCompared As PointF) As Boolean
        ' A Nothing argument throws ArgumentNullException here instead of returning False.
        If pointCompared Is Nothing Then Throw New ArgumentNullException("pointCompared")
        ' Single.Equals compares exact values; both coordinate checks run and both must hold.
        Return pointCompared.X.Equals(_x) And pointCompared.Y.Equals(_y)
    End Function

    ''' <summary>
    ''' Gets the maximum order of either coordinate.
    ''' </summary>
    ''' <returns>
    ''' The largest exponent of the two coordinates
    ''' </returns>
    Public Function GetExponent() As Single
        ' Takes the larger of the two Unary.Exponent results, converts it to a whole number, and
        ' returns it typed as Single.
        Return System.Convert.ToInt32(Math.Max(Unary.Exponent(_x), Unary.Exponent(_y)))
    End Function

    ''' <summary>
    ''' Gets the maximum order of either coordinate.
    ''' </summary>
    ''' <param name="useEngineeringScale"> When true, uses engineering scale;
    '''                                    otherwise, used scientific scale. </param>
    ''' <returns>
    ''' The largest exponent of the two coordinates
    ''' </returns>
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Single
        ' Passes the scale choice to both coordinates so their exponents are comparable before the
        ' larger is chosen.
        Return System.Convert.ToInt32(Math.Max(Unary.Exponent(_x, useEngineeringScale), _
           Unary.Exponent(_y, useEngineeringScale)))
    End Function

    ''' <summary>
    ''' Returns a hash code for the coordinate pair.
    ''' </summary>
    ''' <returns>A hash code for a coordinate pair.</returns>
    Public Overrides Function GetHashCode() As Integer
        ' XOR of the two Single hash codes. Equal points always hash alike, while (a, b) and (b,
        ' a) always collide.
        Return _x.GetHashCode Xor _y.GetHashCode
    End Function

    ''' <summary>
    ''' Sets the coordinate values based on the given pair
    ''' </summary>
    ''' <param name="x">       The x. </param>
    ''' <param name="y">       The y. </param>
    Public Sub SetPoint(ByVal x As Single, ByVal y As Single)
        ' Uses property assignment rather than field assignment, so a differing coordinate sets
        ' Changed.
        Me.X = x
        Me.Y = y
    End Sub

    ''' <summary>
    ''' Return a string in parentheses delimited by commas.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Culture-aware text: in a culture whose decimal separator is a comma, 1.5 appears as 1,5
        ' inside the parentheses.
        Return String.Format(Globalization.CultureInfo.CurrentCulture, _
           "({0},{1})", _
           _x.ToString(Globalization.CultureInfo.CurrentCulture), _
           _y.ToString(Globalization.CultureInfo.CurrentCulture))
    End Function

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Tagging value.  A true value indicates that either coordinate has changed after
    ''' creation. This is used to plot curves only when there are changes.
    ''' </summary>
    Private _changed As Boolean
    ''' <summary>
    ''' The coordinate setters only set this True; it is cleared only by the constructor or by a
    ''' caller.
    ''' </summary>
    Public Property Changed() As Boolean
        Get
            Return _changed
        End Get
        Set(ByVal value As Boolean)
            _changed = value
        End Set
    End Property

    ''' <summary>
    ''' The x coordinate of a coordinate pair
    ''' </summary>
    Private _x As Single
    Public Property X() As Single
        Get
            Return _x
        End Get
        Set(ByVal Value As Single)
            ' Single.Equals treats NaN as equal to NaN, so assigning NaN over NaN is not counted
            ' as a change; any other difference, however small, is.
            If Not _x.Equals(Value) Then
                _x = Value
                _changed = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The y coordinate of a coordinate pair
    ''' </summary>
    Private _y As Single
    Public Property Y() As Single
        Get
            Return _y
        End Get
        Set(ByVal Value As Single)
            ' Same rule for Y: exact comparison, and a differing value is stored and flagged.
            If Not _y.Equals(Value) Then
                _y = Value
                _changed = True
            End If
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Double-precision counterpart of PointI and PointF with the same change tracking, copying and
''' equality rules.
''' </summary>
Public Class PointR

#Region " CONSTRUCTORS "

    Public Sub New(ByVal x As Double, ByVal y As Double)
        ' Coordinates start at 0.0, so this sets the flag only for non-zero arguments before it is
        ' cleared.
        Me.SetPoint(x, y)
        ' clear the change flag set by assigning the coordinates
        _changed = False
    End Sub

    ''' <summary>
    ''' Creates a replicate of a coordinate pair
    ''' </summary>
    ''' <param name="model">   Another coordinate pair. </param>
    Public Sub New(ByVal model As PointR)
        ' Copies the model's private fields into a new point with Changed False; Nothing raises
        ' NullReferenceException.
        Me.New(model._x, model._y)
    End Sub

#End Region

#Region " SHARED "

    ''' <summary>
    ''' New instance per call, so callers may mutate the result freely.
    ''' </summary>
    Public Shared ReadOnly Property Zero() As PointR
        Get
            Return New PointR(0, 0)
        End Get
    End Property

    ''' <summary>
    ''' New instance per call with both coordinates at one.
    ''' </summary>
    Public Shared ReadOnly Property Unity() As PointR
        Get
            Return New PointR(1, 1)
        End Get
    End Property

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Determines if two points are equal.
    ''' </summary>
    ''' <param name="obj">     The compared point. </param>
    ''' <returns>
    ''' <c>True</c> if both have the same coordinates.
    ''' </returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Only a PointR can match, even when a PointF holds the same values.
        If obj Is Nothing OrElse Not (TypeOf obj Is PointR) Then Return False
        Dim p As PointR = DirectCast(obj, PointR)

        ' Exact Double comparison with no tolerance.
        If p.Y <> _y OrElse p.X <> _x Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Determines if two points are equal.
    ''' </summary>
    ''' <param name="pointCompared">   The compared point. </param>
    ''' <returns>
    ''' <c>True</c> if both have the same coordinates.
    ''' </returns>
    Public Overloads Function Equals(ByVal pointCompared As PointR) As Boolean
        ' Nothing throws here rather than returning False.
        If pointCompared Is Nothing Then Throw New ArgumentNullException("pointCompared")
        ' Uses Double.Equals for each coordinate; both must match.
        Return pointCompared.X.Equals(_x) And pointCompared.Y.Equals(_y)
    End Function

    ''' <summary>
    ''' Gets the maximum order of either coordinate.
    ''' </summary>
    ''' <returns>
    ''' The largest exponent of the two coordinates
    ''' </returns>
    Public Function GetExponent() As Double
        ' Returns the larger exponent of the two coordinates, converted to a whole number and
        ' typed as Double.
        Return System.Convert.ToInt32(Math.Max(Unary.Exponent(_x), Unary.Exponent(_y)))
    End Function

    ''' <summary>
    ''' Gets the maximum order of either coordinate.
    ''' </summary>
    ''' <param name="useEngineeringScale"> When true, uses engineering scale;
    '''                                    otherwise, used scientific scale. </param>
    ''' <returns>
    ''' The largest exponent of the two coordinates
    ''' </returns>
    Public Function GetExponent(ByVal useEngineeringScale As Boolean) As Double
        ' Both coordinates use the same scale flag before the larger exponent is kept.
        Return System.Convert.ToInt32(Math.Max(Unary.Exponent(_x, useEngineeringScale), _
           Unary.Exponent(_y, useEngineeringScale)))
    End Function

    ''' <summary>
    ''' Returns a hash code for the coordinate pair.
    ''' </summary>
    ''' <returns>A hash code for a coordinate pair.</returns>
    Public Overrides Function GetHashCode() As Integer
        ' XOR of the Double hashes. Swapped coordinates give the same hash, which is allowed since
        ' only equal points must share one.
        Return _x.GetHashCode Xor _y.GetHashCode
    End Function

    ''' <summary>
    ''' Sets the coordinate values based on the given pair
    ''' </summary>
    ''' <param name="x">       The x. </param>
    ''' <param name="y">       The y. </param>
    Public Sub SetPoint(ByVal x As Double, ByVal y As Double)
        ' Goes through the properties so that a differing coordinate raises Changed.
        Me.X = x
        Me.Y = y
    End Sub

    ''' <summary>
    ''' Return a string in parentheses delimited by commas.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Formats both doubles by the current culture inside parentheses, for display.
        Return String.Format(Globalization.CultureInfo.CurrentCulture, _
           "({0},{1})", _
           _x.ToString(Globalization.CultureInfo.CurrentCulture), _
           _y.ToString(Globalization.CultureInfo.CurrentCulture))
    End Function

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Tagging value.  A true value indicates that either coordinate has changed after
    ''' creation. This is used to plot curves only when there are changes.
    ''' </summary>
    Private _changed As Boolean
    ''' <summary>
    ''' Cleared only by the constructor or a caller; the setters only set it.
    ''' </summary>
    Public Property Changed() As Boolean
        Get
            Return _changed
        End Get
        Set(ByVal value As Boolean)
            _changed = value
        End Set
    End Property

    ''' <summary>
    ''' The x coordinate of a coordinate pair
    ''' </summary>
    Private _x As Double
    Public Property X() As Double
        Get
            Return _x
        End Get
        Set(ByVal Value As Double)
            ' Uses Double.Equals, so assigning the current value, or NaN over NaN, leaves Changed
            ' untouched.
            If Not _x.Equals(Value) Then
                _x = Value
                _changed = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The y coordinate of a coordinate pair
    ''' </summary>
    Private _y As Double
    Public Property Y() As Double
        Get
            Return _y
        End Get
        Set(ByVal Value As Double)
            ' Same rule for Y: only a differing value is stored and flagged.
            If Not _y.Equals(Value) Then
                _y = Value
                _changed = True
            End If
        End Set
    End Property
#End Region

End Class
