''' <summary> Accumulates the power spectral densities of a series of time series
''' (epochs) for averaging. </summary>
''' <remarks> The densities hold the sum of the powers of all transformed time series;
''' the averaged densities divide this sum by <see cref="AverageCount"/>. </remarks>
Public Class PowerSpectrum
  Inherits Spectrum

  Public Sub New(ByVal fourierTransform As FourierTransform)
    MyBase.New(fourierTransform)
  End Sub

  Private _densities As Double() = New Double() {}

  Private _averageCount As Integer
  ''' <summary> Returns the number of time series accumulated into the densities. </summary>
  Public ReadOnly Property AverageCount() As Integer
    Get
      Return _averageCount
    End Get
  End Property

  ''' <summary> Returns the number of densities. </summary>
  Public ReadOnly Property DensitiesLength() As Integer
    Get
      Return _densities.Length
    End Get
  End Property

  Private _fftSize As Integer

  ''' <summary> Clears the densities and allocates the specified number of densities. </summary>
  Public Sub Clear(ByVal densitiesLength As Integer)
    If densitiesLength < 0 Then densitiesLength = 0
    _densities = New Double(densitiesLength - 1) {}
    _averageCount = 0
    _fftSize = 0
  End Sub

  ''' <summary> Copies averaged densities into the accumulator as the sum of
  ''' <paramref name="averageCount"/> averages. </summary>
  Public Sub CopyToDensities(ByVal densities() As Double, ByVal averageCount As Integer, ByVal densitiesLength As Integer)
    If densities Is Nothing Then Throw New ArgumentNullException("densities")
    Me.Clear(densitiesLength)
    For i As Integer = 0 To Math.Min(densitiesLength, densities.Length) - 1
      _densities(i) = densities(i) * averageCount
    Next
    _averageCount = averageCount
  End Sub

  ''' <summary> Transforms the time series padded to the transform size by repeating its
  ''' last value and adds the power of each frequency to the densities. </summary>
  Public Sub TransformAppend(ByVal timeSeries() As Double, ByVal fftSize As Integer)
    If timeSeries Is Nothing Then Throw New ArgumentNullException("timeSeries")
    If fftSize < timeSeries.Length OrElse fftSize < 2 Then
      Throw New ArgumentOutOfRangeException("fftSize", fftSize, "Must be at least the time series length")
    End If
    Dim reals(fftSize - 1) As Double
    Dim imaginaries(fftSize - 1) As Double
    timeSeries.CopyTo(reals, 0)
    For i As Integer = timeSeries.Length To fftSize - 1
      reals(i) = reals(Math.Max(i - 1, 0))
    Next
    Me.Calculate(reals, imaginaries)
    _fftSize = fftSize
    For i As Integer = 0 To Math.Min(_densities.Length, fftSize \ 2 + 1) - 1
      _densities(i) += reals(i) * reals(i) + imaginaries(i) * imaginaries(i)
    Next
    _averageCount += 1
  End Sub

  ''' <summary> Scales the densities accumulated from an unscaled transform to the time
  ''' series size and the taper window power. </summary>
  Public Sub Scale()
    If Me.IsScaleFft OrElse _fftSize = 0 Then Return
    Manager.Scale(_densities, 1 / (Me.TaperWindowPower * _fftSize * _fftSize))
    _fftSize = 0
  End Sub

  ''' <summary> Returns the density (averaged or summed) at the index. </summary>
  Private Function density(ByVal averaged As Boolean, ByVal index As Integer) As Double
    If averaged AndAlso _averageCount > 0 Then
      Return _densities(index) / _averageCount
    Else
      Return _densities(index)
    End If
  End Function

  ''' <summary> Returns the magnitude (square root of the density) at the index. </summary>
  Public Function Magnitude(ByVal averaged As Boolean, ByVal index As Integer) As Double
    Return Math.Sqrt(density(averaged, index))
  End Function

  ''' <summary> Returns the magnitudes from the first to the last index within the densities. </summary>
  Public Function MagnitudesDouble(ByVal averaged As Boolean, ByVal fromIndex As Integer, ByVal toIndex As Integer) As Double()
    fromIndex = Math.Max(fromIndex, 0)
    toIndex = Math.Min(toIndex, _densities.Length - 1)
    Dim values(Math.Max(toIndex - fromIndex + 1, 0) - 1) As Double
    For i As Integer = fromIndex To toIndex
      values(i - fromIndex) = Me.Magnitude(averaged, i)
    Next
    Return values
  End Function

  ''' <summary> Returns the index of the highest density between the indexes. </summary>
  Public Function PeakIndex(ByVal fromIndex As Integer, ByVal toIndex As Integer) As Integer
    fromIndex = Math.Max(fromIndex, 0)
    toIndex = Math.Min(toIndex, _densities.Length - 1)
    Dim peak As Integer = fromIndex
    For i As Integer = fromIndex + 1 To toIndex
      If _densities(i) > _densities(peak) Then peak = i
    Next
    Return peak
  End Function

  ''' <summary> Returns the total averaged power from the index to the last density. </summary>
  Public Function TotalPower(ByVal fromIndex As Integer) As Double
    Return Me.TotalPower(fromIndex, _densities.Length - 1)
  End Function

  ''' <summary> Returns the total averaged power between the indexes. </summary>
  Public Function TotalPower(ByVal fromIndex As Integer, ByVal toIndex As Integer) As Double
    Dim total As Double
    For i As Integer = Math.Max(fromIndex, 0) To Math.Min(toIndex, _densities.Length - 1)
      total += density(True, i)
    Next
    Return total
  End Function

End Class
