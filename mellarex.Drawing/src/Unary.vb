#Region " 'UNARY' CLASS UTILITY FUNCTIONS "

''' <summary>
''' Supports Unary formating of values
''' </summary>
Public NotInheritable Class Unary

    ''' <summary>
    ''' Declare the base class to be not creatable.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the value with the decimal point shifted right (+) or Left (-).
    ''' </summary>
    ''' <param name="value">The double precision value to tbe shifted.</param>
    ''' <param name="decimalLeftShift">Specified the number of decimal spaces to shift the value to the left for negative values or to the
    ''' right for positive values..</param>
    ''' <returns>The shifted value</returns>
    ''' <remarks></remarks>
    Public Shared Function DecimalValue(ByVal value As Double, ByVal decimalLeftShift As Integer) As Double
        ' Zero has no logarithm, so it returns 0 directly.
        If value = 0 Then
            Return 0
        Else
            Dim exp As Integer = Unary.Exponent(value) + decimalLeftShift
            ' Returns a power of ten rather than a scaled copy of value: 1234.5 with
            ' decimalLeftShift -1 gives exponent 3 - 1 = 2, so the result is 100.
            DecimalValue = Math.Pow(10, exp)
        End If
    End Function

    ''' <summary>
    ''' Returns the next value above the specified number with the number of significant digits defined by the 
    ''' relative decimal. A value of 0 will retain the same relative position as the base value while a value 
    ''' of 1 will round up to the next higher decimal and so on.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="relativeDecimal"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Ceiling(ByVal value As Double, ByVal relativeDecimal As Integer) As Double
        If value = 0 Then
            Return value
        Else
            ' The step is the power of ten relativeDecimal places below the leading digit: 1234.5
            ' with 1 gives step 100 and 100 * Ceiling(12.345) = 1300; with 0 the step is 1000 and
            ' the result 2000.
            Dim decimal_value As Double = Unary.DecimalValue(value, -relativeDecimal)
            ' Math.Ceiling moves toward positive infinity, so -1234.5 with 1 gives 100 * -12 =
            ' -1200.
            Return decimal_value * Math.Ceiling(value / decimal_value)
        End If
    End Function

    ''' <summary>
    ''' Returns the truncated exponent of the presented value.
    ''' </summary>
    ''' <param name="value">Specified the value for which to calculate the exponent.</param>
    ''' <returns>Returns the exponent as an integer.</returns>
    ''' <remarks></remarks>
    Public Shared Function Exponent(ByVal value As Double) As Integer
        If value = 0 Then
            Exponent = 0
        Else
            ' Floor of log10 of the magnitude: 1234.5 gives 3, and 0.05 gives -2 because log10 is
            ' about -1.3; the sign of value does not matter.
            Exponent = Convert.ToInt32(Math.Floor(Math.Log10(Math.Abs(value))))
        End If
    End Function

    ''' <summary>
    ''' Returns the exponent making up for engineering scales such as Kilo-.  This can be used to determine 
    ''' the appropriate scale.
    ''' </summary>
    ''' <param name="value">The value for which to determine the engineering exponent.</param>
    ''' <param name="useEngineeringScale">If True, the exponent would be 1000 for 2k.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Exponent(ByVal value As Double, ByVal useEngineeringScale As Boolean) As Integer
        If value = 0 Then
            Exponent = 0
        ElseIf useEngineeringScale Then
            ' The division is floored, so exponents 4 and 5 give 3, while -4 gives -6 and -2
            ' gives -3.
            Exponent = 3 * Convert.ToInt32(Math.Floor(Unary.Exponent(value) / 3.0))
        Else
            Exponent = Unary.Exponent(value)
        End If
    End Function

    ''' <summary>
    ''' Returns the next value below the specified number with the number of significant digits defined by the 
    ''' relative decimal. A value of 0 will retain the same relative position as the base value while a value 
    ''' of 1 will round down to the next higher decimal and so on.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="relativeDecimal"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Floor(ByVal value As Double, ByVal relativeDecimal As Integer) As Double
        If value = 0 Then
            Return value
        Else
            ' Uses the same step as Ceiling: 1234.5 with 1 gives 100 * Floor(12.345) = 1200, and
            ' -1234.5 gives 100 * -13 = -1300.
            Dim decimal_value As Double = Unary.DecimalValue(value, -relativeDecimal)
            Return decimal_value * Math.Floor(value / decimal_value)
        End If
    End Function

    ''' <summary>
    ''' Returns the fixed format for the specified number with the provided number of decimal places.
    ''' I.e., 0.003 for DP = 2 will be returned as 0.00
    '''  92.72 for DP = 0 will be returned as 93
    ''' </summary>
    ''' <param name="value">Specifies the value to analyze.</param>
    ''' <param name="decimalPlaces">Specifies the number of decimals points.</param>
    ''' <returns>Returns the format string.</returns>
    ''' <remarks></remarks>
    Public Shared Function FixedFormat(ByVal value As Double, ByVal decimalPlaces As Integer) As String
        ' Counts places relative to the leading digit: 1234.5 with 5 leaves 5 - 3 = 2, 0.05 with 2
        ' leaves 2 + 2 = 4, and zero has exponent 0, so decimalPlaces is used unchanged.
        decimalPlaces -= Unary.Exponent(value)
        ' The count left over is how many characters follow the point; zero or fewer, as for 92.72
        ' with 0, which leaves -1, gives a format with no decimal point.
        If decimalPlaces > 0 Then
            Return "0." & New String(ChrW(48), decimalPlaces)
        Else
            Return "0"
        End If
    End Function

End Class
#End Region
