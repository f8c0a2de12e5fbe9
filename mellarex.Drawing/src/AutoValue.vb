''' <summary>
''' Elements of a Value and AutoScale flag which is used for the <see cref="Axis" /> max
''' and min Values.
''' </summary>
Public Class AutoValue

    ''' <summary>
    ''' Constructor which allows both the value and autoscale status
    ''' to be set.
    ''' </summary>
    ''' <param name="value">The <see cref="Scale" /> value to set</param>
    ''' <param name="autoScale">
    ''' True to allow the program to automatically calculate the
    ''' <see cref="Value" /> based on other <see cref="Scale" />
    ''' parameters.
    ''' </param>
    Public Sub New(ByVal value As Integer, ByVal autoScale As Boolean)
        ' Both parts are stored exactly as given, and nothing here ties the value to the
        ' autoscale flag.
        _value = value
        _autoScale = autoScale
    End Sub

    ''' <summary>
    ''' Checks for equality between this and an object.
    ''' </summary>
    ''' <param name="obj">The object to compare to.</param>
    ''' <returns>Returns <c>true</c> if equal</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' TypeOf also accepts subclasses, so a derived instance holding the same value and
        ' flag compares equal.
        If obj Is Nothing OrElse Not TypeOf obj Is AutoValue Then
            Return False
        Else
            With CType(obj, AutoValue)
                ' And evaluates both comparisons, and the result is true only when the integer
                ' value and the autoscale flag both match.
                Return .Value = _value And .AutoScale = _autoScale
            End With
        End If
    End Function

    ''' <summary>
    ''' Gets a hash code for the elements making up this object.
    ''' </summary>
    ''' <returns>Returns an integer hash code.</returns>
    Public Overrides Function GetHashCode() As Integer
        ' Equal objects always give equal sums. Int32 hashes to itself and Boolean hashes to 1
        ' or 0, so a value of 5 with autoscale on hashes to 6, the same as a value of 6 with
        ' autoscale off.
        Return _value.GetHashCode + _autoScale.GetHashCode
    End Function

    ''' <summary>
    ''' Creates a string that describes the elements of this <see cref="AutoValue" /> class.
    ''' </summary>
    ''' <returns>A string representing this object.</returns>
    Public Overloads Overrides Function ToString() As String
        ' Only the value is rendered, and the autoscale flag never appears. The current
        ' culture supplies the negative sign.
        Return _value.ToString(Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' Creates a string that describes the elements of this <see cref="AutoValue" /> class.
    ''' </summary>
    ''' <param name="format">
    ''' The format that will be applied to the value portion
    ''' of the string returned from this method.
    ''' </param>
    ''' <returns>A string representing this object.</returns>
    Public Overloads Function ToString(ByVal format As String) As String

        ' A null format is rejected here instead of being passed on to Int32.ToString.
        If format Is Nothing Then Throw New ArgumentNullException("format")

        ' Any standard or custom numeric format applies to the integer; for example, "D3"
        ' renders 7 as "007".
        Return _value.ToString(format, System.Globalization.CultureInfo.CurrentCulture)

    End Function

    ''' <summary>
    ''' The the axis value or scale label value.
    ''' </summary>
    ''' <value>
    ''' A integer value for the <see cref="Value" /> that will be used on the
    ''' <see cref="Axis" />.  Units are arbitrary, depending on the user's
    ''' data.
    ''' </value>
    ''' <remarks>
    ''' The <see cref="AutoScale" /> property must be false in order to set this
    ''' property manually, otherwise it will be overridden at draw time.
    ''' It can be used to explicity set the location of the major
    ''' <see cref="Tick" />s and the <see cref="Labels.TextSpecified()" />.
    ''' </remarks>
    Public Property Value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            ' Setting the value leaves AutoScale as it was. While AutoScale stays true, the
            ' axis overwrites its scale exponent value on each linear rescale.
            _value = value
        End Set
    End Property
    Private _value As Integer

    ''' <summary>
    ''' Automatically calculates the value for this object.
    ''' </summary>
    ''' <value>
    ''' A boolean value that determines if the program automatically
    ''' sets the value for this object.
    ''' </value>
    ''' <remarks>
    ''' If this property is false, the the <see cref="Value" /> property is
    ''' used instead.
    ''' </remarks>
    Public Property AutoScale() As Boolean
        Get
            Return _autoScale
        End Get
        Set(ByVal value As Boolean)
            ' The flag is independent of Value. Turning it on recomputes nothing until the
            ' owning axis next rescales.
            _autoScale = value
        End Set
    End Property
    Private _autoScale As Boolean

End Class
