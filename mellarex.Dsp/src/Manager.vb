''' <summary>
''' Defines the signal processing manager.
''' </summary>
Public NotInheritable Class Manager

    ''' <summary>
    ''' A private constructor to prevent instantiating this class.
    ''' </summary>
    Private Sub New()
        ' Private and the only constructor, so the class can't be instantiated from outside; every
        ' other member is Shared.
        MyBase.New()
    End Sub

#Region " ADD "

    ''' <summary>
    ''' Adds a scalar to an array in place.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <param name="scalar">The scalar.</param> 
    Public Shared Function Add(ByVal values() As Double, ByVal scalar As Double) As Boolean
        ' Null or empty input returns False and changes nothing. Otherwise every element of the
        ' caller's array is shifted, e.g. [1, 2] with scalar 3 becomes [4, 5]. RemoveMean returns
        ' this overload's result as its own.
        If values Is Nothing OrElse values.Length = 0 Then Return False
        Dim i As Integer
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            values(i) += scalar
        Next
        Return True
    End Function

    ''' <summary>
    ''' Adds a scalar to an array in place.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <param name="scalar">The scalar.</param> 
    Public Shared Function Add(ByVal values() As Single, ByVal scalar As Single) As Boolean
        ' Same rule as the Double overload: False on null or empty, else each element is increased
        ' in single precision. RemoveMean for Single arrays calls this overload.
        If values Is Nothing OrElse values.Length = 0 Then Return False
        Dim i As Integer
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            values(i) += scalar
        Next
        Return True
    End Function

#End Region

#Region " COPY "

    ''' <summary>
    ''' Copies one array to another.
    ''' </summary>
    ''' <param name="fromValues">The values of the array to copy.</param>
    ''' <param name="toValues">The values rof the array to copy to.</param> 
    Public Shared Function Copy(ByVal fromValues() As Double, ByVal toValues() As Single) As Boolean
        ' Unlike Add, a null array throws here, while an empty one returns False without copying.
        If fromValues Is Nothing Then Throw New ArgumentNullException("fromValues")
        If toValues Is Nothing Then Throw New ArgumentNullException("toValues")
        If fromValues.Length = 0 OrElse toValues.Length = 0 Then Return False
        Dim i As Integer
        Dim count As Integer
        ' Only the index range both arrays share is copied, and the loop bound is inclusive. A
        ' 5-element source into a 3-element target copies indices 0 to 2 and leaves source
        ' elements 3 and 4 unused; a longer target keeps its extra elements unchanged.
        count = Math.Min(fromValues.GetUpperBound(0), toValues.GetUpperBound(0))
        For i = Math.Max(fromValues.GetLowerBound(0), toValues.GetLowerBound(0)) To count
            ' CSng rounds each value to single precision, so digits beyond about seven significant
            ' figures are lost.
            toValues(i) = CSng(fromValues(i))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Copies one array to another.
    ''' </summary>
    ''' <param name="fromValues">The values of the array to copy.</param>
    ''' <param name="toValues">The values rof the array to copy to.</param> 
    Public Shared Function Copy(ByVal fromValues() As Single, ByVal toValues() As Double) As Boolean
        ' As in the other overload, null throws and empty returns False. CopyToCache uses this
        ' overload to widen Single input into its Double caches.
        If fromValues Is Nothing Then Throw New ArgumentNullException("fromValues")
        If toValues Is Nothing Then Throw New ArgumentNullException("toValues")
        If fromValues.Length = 0 OrElse toValues.Length = 0 Then Return False
        Dim i As Integer
        Dim count As Integer
        ' The same inclusive shared range applies, so copying 4 values into a 5-element array
        ' fills indices 0 to 3 and leaves index 4 as it was.
        count = Math.Min(fromValues.GetUpperBound(0), toValues.GetUpperBound(0))
        For i = Math.Max(fromValues.GetLowerBound(0), toValues.GetLowerBound(0)) To count
            ' Widening to Double is exact, so every Single value is kept.
            toValues(i) = CDbl(fromValues(i))
        Next
        Return True
    End Function

#End Region

#Region " MAGNITUDE "

    ''' <summary>
    ''' Calculates the magnitude of the two vectors representing the real and
    ''' imaginary part of a complex signal.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    ''' <returns>The magnitude of the complex signal.</returns>
    Public Shared Function Magnitudes(ByVal reals() As Double, ByVal imaginaries() As Double) As Double()

        ' Both arrays must be present and equally long. The inputs are only read, and the
        ' magnitudes go into a new array.
        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")
        If reals.Length <> imaginaries.Length Then Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")

        ' An upper bound of Length - 1 gives exactly Length elements; for two empty arrays it
        ' gives an empty result rather than an error.
        Dim values(imaginaries.Length - 1) As Double
        Dim i As Integer
        Dim value, real, imaginary As Double
        For i = 0 To reals.Length - 1
            real = reals(i)
            imaginary = imaginaries(i)
            ' Each element is the Euclidean length of its complex pair, e.g. real 3 and imaginary
            ' 4 give 5.
            value = Math.Sqrt(real * real + imaginary * imaginary)
            values(i) = value
        Next
        Return values

    End Function

    ''' <summary>
    ''' Calculates the magnitude of the two vectors representing the real and
    ''' imaginary part of a complex signal.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    ''' <returns>The magnitude of the complex signal.</returns>
    Public Shared Function Magnitudes(ByVal reals() As Single, ByVal imaginaries() As Single) As Single()

        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")
        If reals.Length <> imaginaries.Length Then Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")

        Dim values(imaginaries.Length - 1) As Single
        Dim i As Integer
        Dim value, real, imaginary As Single
        For i = 0 To reals.Length - 1
            real = reals(i)
            imaginary = imaginaries(i)
            ' The squares and their sum are formed in Single, then widened for Math.Sqrt and
            ' narrowed back by CSng, so precision is that of Single throughout.
            value = CSng(Math.Sqrt(real * real + imaginary * imaginary))
            values(i) = value
        Next
        Return values

    End Function

#End Region

#Region " SIGANLS: DOUBLE "

    ''' <summary>
    ''' Finds the index of the first maximum Value of an array.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <returns>The index of the first maximum in the array.</returns>
    Public Shared Function IndexFirstMaximum(ByVal values() As Double) As Integer
        ' Returns -1 for null or empty input, which callers must check before using the result as
        ' an index.
        If values Is Nothing OrElse values.Length = 0 Then Return -1
        ' The search starts with the first element as the best candidate, so a one-element array
        ' returns 0.
        Dim index As Integer = values.GetLowerBound(0)
        Dim value As Double = values(index)
        Dim localIndex As Integer
        For localIndex = values.GetLowerBound(0) To values.GetUpperBound(0)
            ' A strict less-than keeps the earliest of equal maxima: [2, 5, 5, 1] returns 1, not
            ' 2.
            If value < values(localIndex) Then
                value = values(localIndex)
                index = localIndex
            End If
        Next
        Return index
    End Function

    ''' <summary>
    ''' Computes the mean of a data array.
    ''' </summary>
    ''' <param name="values">The times the holding of the values.</param>
    ''' <returns>The average.</returns>
    Public Shared Function Mean(ByVal values() As Double) As Double
        ' Null or empty input returns 0 instead of dividing by a zero length.
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        ' Built on Sum, e.g. [1, 2, 3, 6] gives 12 / 4 = 3.
        Return Sum(values) / values.Length
    End Function

    ''' <summary>
    ''' Removes the mean in place.
    ''' </summary>
    ''' <param name="values">The values.</param> 
    Public Shared Function RemoveMean(ByVal values() As Double) As Boolean
        If values Is Nothing OrElse values.Length = 0 Then Return False
        ' The mean is computed once, before Add changes anything, so every element shifts by the
        ' same amount: [1, 2, 3, 6] becomes [-2, -1, 0, 3].
        Return Add(values, -Mean(values))
    End Function

    ''' <summary>
    ''' Scales the signal by a scalar in place.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <param name="scalar">The scalar.</param> 
    Public Shared Function Scale(ByVal values() As Double, ByVal scalar As Double) As Boolean
        ' False on null or empty. Otherwise each element of the caller's array is multiplied, e.g.
        ' [1, -2] scaled by 0.5 becomes [0.5, -1].
        If values Is Nothing OrElse values.Length = 0 Then Return False
        Dim i As Integer
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            values(i) *= scalar
        Next
        Return True
    End Function

    ''' <summary>
    ''' Swaps two values of an array.
    ''' </summary>
    ''' <param name="data">The user data.</param>
    ''' <param name="i">The element index.</param>
    ''' <param name="j">The element index.</param>
    Public Shared Sub Swap(ByVal data() As Double, ByVal i As Integer, ByVal j As Integer)
        ' A null array is ignored silently. Indices are not checked, so one outside the array
        ' raises IndexOutOfRangeException; i equal to j leaves the array unchanged.
        If data IsNot Nothing Then
            Dim value As Double = data(i)
            data(i) = data(j)
            data(j) = value
        End If
    End Sub

    ''' <summary>
    ''' Computes the sum of the data in an array.
    ''' </summary>
    ''' <param name="values">The array value values.</param>
    ''' <returns>The sum of the values.</returns>
    Public Shared Function Sum(ByVal values() As Double) As Double
        ' Null or empty gives 0. Mean calls this only after its own check, so it never divides
        ' this value by a zero length.
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        Dim total As Double = 0.0
        Dim i As Integer
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            ' Plain left-to-right accumulation in Double with no compensation, so the rounding of
            ' each addition carries into the total.
            total += values(i)
        Next i
        Return total
    End Function

    ''' <summary>
    ''' Computes the sum of the squares of the data in an array.
    ''' </summary>
    ''' <param name="values">The array value values.</param>
    ''' <returns>The sum of the squares of values.</returns>
    Public Shared Function SumSquares(ByVal values() As Double) As Double
        ' Null or empty gives 0, matching Sum.
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        Dim total As Double = 0.0
        Dim i As Integer, value As Double
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            value = values(i)
            ' Squares are summed, e.g. [3, 4] gives 9 + 16 = 25; RootMeanSquare divides this by
            ' the count.
            total += value * value
        Next
        Return total
    End Function

    ''' <summary>
    ''' Computes the root mean squared value of the data in an array.
    ''' </summary>
    ''' <param name="values">The array value values.</param>
    ''' <returns>The rms of the values.</returns>
    Public Shared Function RootMeanSquare(ByVal values() As Double) As Double
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        ' Square root of the mean square. [3, 4] gives sqrt(25 / 2), about 3.54, and [1, -1, 1,
        ' -1] gives 1, since signs vanish when squared.
        Return Math.Sqrt(SumSquares(values) / values.Length)
    End Function

#End Region

#Region " SIGNALS: INTEGER "

    ''' <summary>
    ''' Finds the index of the first maximum Value of an array.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <returns>The index of the first maximum in the array.</returns>
    Public Shared Function IndexFirstMaximum(ByVal values() As Integer) As Integer
        ' Same rules as the Double overload: -1 for null or empty, otherwise the first index
        ' holding the largest value, e.g. [7, 9, 9] returns 1.
        If values Is Nothing OrElse values.Length = 0 Then Return -1
        Dim index As Integer = values.GetLowerBound(0)
        Dim value As Integer = values(index)
        Dim localIndex As Integer
        For localIndex = values.GetLowerBound(0) To values.GetUpperBound(0)
            If value < values(localIndex) Then
                value = values(localIndex)
                index = localIndex
            End If
        Next
        Return index
    End Function

#End Region

#Region " SIGANLS: SINGLE "

    ''' <summary>
    ''' Finds the index of the first maximum Value of an array.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <returns>The index of the first maximum in the array.</returns>
    Public Shared Function IndexFirstMaximum(ByVal values() As Single) As Integer
        ' Single counterpart with the same rules: -1 for null or empty, and the strict comparison
        ' keeps the first of tied maxima.
        If values Is Nothing OrElse values.Length = 0 Then Return -1
        Dim index As Integer = values.GetLowerBound(0)
        Dim value As Single = values(index)
        Dim localIndex As Integer
        For localIndex = values.GetLowerBound(0) To values.GetUpperBound(0)
            If value < values(localIndex) Then
                value = values(localIndex)
                index = localIndex
            End If
        Next
        Return index
    End Function

    ''' <summary>
    ''' Computes the mean of a data array.
    ''' </summary>
    ''' <param name="values">The times the holding of the values.</param>
    ''' <returns>The average.</returns>
    Public Shared Function Mean(ByVal values() As Single) As Single
        ' Zero for null or empty; otherwise the Single sum is divided by the count in Single
        ' arithmetic.
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        Return Sum(values) / values.Length
    End Function

    ''' <summary>
    ''' Removes the mean in place.
    ''' </summary>
    ''' <param name="values">The values.</param> 
    Public Shared Function RemoveMean(ByVal values() As Single) As Boolean
        If values Is Nothing OrElse values.Length = 0 Then Return False
        ' Takes the mean once and shifts every element by its negative through the Single Add,
        ' e.g. [2, 4] becomes [-1, 1].
        Return Add(values, -Mean(values))
    End Function

    ''' <summary>
    ''' Scales the signal by a scalar in place.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <param name="scalar">The scalar.</param> 
    Public Shared Function Scale(ByVal values() As Single, ByVal scalar As Single) As Boolean
        ' Same rule as the Double Scale: False on null or empty, otherwise every element of the
        ' caller's array is multiplied.
        If values Is Nothing OrElse values.Length = 0 Then Return False
        Dim i As Integer
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            values(i) *= scalar
        Next
        Return True
    End Function

    ''' <summary>
    ''' Swaps two values of an array.
    ''' </summary>
    ''' <param name="data">The user data.</param>
    ''' <param name="i">The element index.</param>
    ''' <param name="j">The element index.</param>
    Public Shared Sub Swap(ByVal data() As Single, ByVal i As Integer, ByVal j As Integer)
        ' As in the Double overload, null is ignored and out-of-range indices raise
        ' IndexOutOfRangeException.
        If data IsNot Nothing Then
            Dim value As Single = data(i)
            data(i) = data(j)
            data(j) = value
        End If
    End Sub

    ''' <summary>
    ''' Computes the sum of the data in an array.
    ''' </summary>
    ''' <param name="values">The array value values.</param>
    ''' <returns>The sum of the values.</returns>
    Public Shared Function Sum(ByVal values() As Single) As Single
        ' Zero for null or empty. The total accumulates in Single, so long arrays lose more
        ' precision than with the Double overload.
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        Dim total As Single = 0.0
        Dim i As Integer
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            total += values(i)
        Next i
        Return total
    End Function

    ''' <summary>
    ''' Computes the sum of the squares of the data in an array.
    ''' </summary>
    ''' <param name="values">The array value values.</param>
    ''' <returns>The sum of the squares of values.</returns>
    Public Shared Function SumSquares(ByVal values() As Single) As Single
        ' Zero for null or empty; each square and the running total stay in Single precision.
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        Dim total As Single = 0.0
        Dim i As Integer, value As Single
        For i = values.GetLowerBound(0) To values.GetUpperBound(0)
            value = values(i)
            total += value * value
        Next
        Return total
    End Function

    ''' <summary>
    ''' Computes the root mean squared value of the data in an array.
    ''' </summary>
    ''' <param name="values">The array value values.</param>
    ''' <returns>The rms of the values.</returns>
    Public Shared Function RootMeanSquare(ByVal values() As Single) As Single
        If values Is Nothing OrElse values.Length = 0 Then Return 0.0
        ' The Single mean square is widened for Math.Sqrt and narrowed back with CSng, e.g. [3, 4]
        ' gives about 3.54.
        Return CSng(Math.Sqrt(SumSquares(values) / values.Length))
    End Function

#End Region

End Class
