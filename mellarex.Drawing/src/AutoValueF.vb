''' <summary>
''' Elements of a Value and AutoScale flag which is used for the <see cref="Axis" /> max
''' and min Values.
''' </summary>
Public Class AutoValueF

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
    Public Sub New(ByVal value As Single, ByVal autoScale As Boolean)
        ' Unlike the Value setter, this path can store a value together with AutoScale set to
        ' true.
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
        If obj Is Nothing OrElse Not TypeOf obj Is AutoValueF Then
            Return False
        Else
            With CType(obj, AutoValueF)
                ' Single.Equals treats NaN as equal to NaN, so two instances that both hold
                ' NaN with the same flag compare equal. Other values must match exactly, with
                ' no tolerance.
                Return .Value.Equals(_value) And .AutoScale.Equals(_autoScale)
            End With
        End If
    End Function

    ''' <summary>
    ''' Gets a hash code for the elements making up this object.
    ''' </summary>
    ''' <returns>Returns an integer hash code.</returns>
    Public Overrides Function GetHashCode() As Integer
        ' The Single and Boolean hash codes are added, so objects that compare equal always
        ' hash alike.
        Return _value.GetHashCode + _autoScale.GetHashCode
    End Function

    ''' <summary>
    ''' Creates a string that describes the elements of this <see cref="AutoValueF" /> class.
    ''' </summary>
    ''' <returns>A string representing this object.</returns>
    Public Overloads Overrides Function ToString() As String
        ' Only the value is rendered, using the current culture, so 2.5 prints as "2,5" under
        ' a culture that uses a comma decimal separator.
        Return _value.ToString(Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' Creates a string that describes the elements of this <see cref="AutoValueF" /> class.
    ''' </summary>
    ''' <param name="format">
    ''' The format that will be applied to the value portion
    ''' of the string returned from this method.
    ''' </param>
    ''' <returns>A string representing this object.</returns>
    Public Overloads Function ToString(ByVal format As String) As String

        ' A null format is rejected here instead of being passed on to Single.ToString.
        If format Is Nothing Then Throw New ArgumentNullException("format")

        ' The format applies to the value alone; for example, "F2" renders 2.5 as "2.50".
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
        ' The pattern is built at run time. Scale.DecimalPlaces gives a digit count for the
        ' value, extraDecimalPlaces is added to it, and the sum becomes the precision of an F
        ' specifier. If the sum is 2, the pattern is "{0:F2}", and 3.14159 becomes "3.14" with
        ' the current culture's separator.
        Return String.Format(Globalization.CultureInfo.CurrentCulture, _
                                "{0:F" & (Scale.DecimalPlaces(_value) + extraDecimalPlaces).ToString("D", Globalization.CultureInfo.CurrentCulture) & "}", _
                                _value)
    End Function

    ''' <summary>
    ''' The the axis value or scale label value.
    ''' </summary>
    ''' <value>
    ''' A single value for the <see cref="Value" /> that will be used on the
    ''' <see cref="Axis" />.  Units are arbitrary, depending on the user's
    ''' data.
    ''' </value>
    ''' <remarks>
    ''' The <see cref="AutoScale" /> property must be false in order to set this
    ''' property manually, otherwise it will be overridden at draw time.
    ''' It can be used to explicity set the location of the major
    ''' <see cref="Tick" />s and the <see cref="Labels.TextSpecified()" />.
    ''' </remarks>
    Public Property Value() As Single
        Get
            Return _value
        End Get
        Set(ByVal value As Single)
            ' Assigning a value also turns AutoScale off, so a value set by hand is kept. The
            ' AutoValue and AutoValueR setters do not do this.
            _value = value
            _autoScale = False
        End Set
    End Property
    Private _value As Single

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
            ' Setting the flag true after a manual Value turns automatic calculation back on.
            ' Because the Value setter clears the flag, the order of these two assignments
            ' decides the final state.
            _autoScale = value
        End Set
    End Property
    Private _autoScale As Boolean

End Class
