''' <summary>
''' Elements of a Value and AutoScale flag which is used for the <see cref="Axis" /> max
''' and min Values.
''' </summary>
Public Class AutoValueR

    ''' <summary>
    ''' Constructor which allows both the Value and AutoScale states
    ''' to be set.
    ''' </summary>
    ''' <param name="value">The <see cref="Scale" /> value to set</param>
    ''' <param name="autoScale">
    ''' True to allow the program to automatically calculate the
    ''' <see cref="Value" /> based on other <see cref="Scale" />
    ''' parameters.
    ''' </param>
    Public Sub New(ByVal value As Double, ByVal autoScale As Boolean)
        ' Both parts are stored as given, so a value can be held together with AutoScale set
        ' to true.
        _value = value
        _autoScale = autoScale
    End Sub

    ''' <summary>
    ''' Checks for equality between this and an object.
    ''' </summary>
    ''' <param name="obj">The object to compare to.</param>
    ''' <returns>Returns <c>true</c> if equal</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' TypeOf also accepts subclasses, so a derived instance with matching contents
        ' compares equal.
        If obj Is Nothing OrElse Not TypeOf obj Is AutoValueR Then
            Return False
        Else
            With CType(obj, AutoValueR)
                ' The = operator on Double treats NaN as unequal to everything, so an instance
                ' holding NaN never equals another one, and not even itself through Equals.
                Return .Value = _value And .AutoScale = _autoScale
            End With
        End If
    End Function

    ''' <summary>
    ''' Gets a hash code for the elements making up this object.
    ''' </summary>
    ''' <returns>Returns an integer hash code.</returns>
    Public Overrides Function GetHashCode() As Integer
        ' The Double and Boolean hash codes are added, so instances that compare equal always
        ' hash alike.
        Return _value.GetHashCode + _autoScale.GetHashCode
    End Function

    ''' <summary>
    ''' Creates a string that describes the elements of this <see cref="AutoValueR" /> class.
    ''' </summary>
    ''' <returns>A string representing this object.</returns>
    Public Overloads Overrides Function ToString() As String
        ' Renders only the value in the current culture. The flag is omitted, and the default
        ' format shows at most 15 significant digits, so values that differ only beyond that
        ' print the same.
        Return _value.ToString(Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' Creates a string that describes the elements of this <see cref="AutoValueR" /> class.
    ''' </summary>
    ''' <param name="format">
    ''' The format that will be applied to the value portion
    ''' of the string returned from this method.
    ''' </param>
    ''' <returns>A string representing this object.</returns>
    Public Overloads Function ToString(ByVal format As String) As String

        ' A null format is rejected here instead of being passed on to Double.ToString.
        If format Is Nothing Then Throw New ArgumentNullException("format")

        ' The format applies to the value alone; for example, "E2" renders 1234.5 in exponent
        ' form with two decimals.
        Return _value.ToString(format, System.Globalization.CultureInfo.CurrentCulture)

    End Function

    ''' <summary>
    ''' Returns a string formatting the value as F1 or F#+1, where necessary.
    ''' </summary>
    ''' <param name="extraDecimalPlaces">The number of extra decimal places.</param>
    ''' <returns>
    ''' The formatted value.
    ''' </returns>
    Public Function Caption(ByVal extraDecimalPlaces As Integer) As String
        ' The F precision is Scale.DecimalPlaces of the value plus extraDecimalPlaces. If that
        ' gives 1 and the extra is 1, the pattern becomes "{0:F2}", and 0.5 prints as "0.50".
        Return String.Format(Globalization.CultureInfo.CurrentCulture, _
                                "{0:F" & (Scale.DecimalPlaces(_value) + extraDecimalPlaces).ToString("D", Globalization.CultureInfo.CurrentCulture) & "}", _
                                _value)
    End Function

    ''' <summary>
    ''' The the axis value or scale label value.
    ''' </summary>
    ''' <value>
    ''' A double value for the <see cref="Value" /> that will be used on the
    ''' <see cref="Axis" />.  Units are arbitrary, depending on the user's
    ''' data.
    ''' </value>
    ''' <remarks>
    ''' The <see cref="AutoScale" /> property must be false in order to set this
    ''' property manually, otherwise it will be overridden at draw time.
    ''' It can be used to explicity set the location of the major
    ''' <see cref="Tick" />s and the <see cref="Labels.TextSpecified()" />.
    ''' </remarks>
    Public Property Value() As Double
        Get
            Return _value
        End Get
        Set(ByVal value As Double)
            ' The setter keeps AutoScale unchanged. Axis limits use this type, and Axis
            ' overwrites Value with the data limits whenever AutoScale is true, so clear
            ' AutoScale to pin a limit.
            _value = value
        End Set
    End Property
    Private _value As Double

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
            ' Axis.AutoScale writes this flag on both the min and max objects at once,
            ' together with the tick auto-spacing flags.
            _autoScale = value
        End Set
    End Property
    Private _autoScale As Boolean

End Class
