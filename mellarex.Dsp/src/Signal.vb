''' <summary>
''' This class provides basic signal processing functions such as returning a 
''' ramp, returning a DC level, returning random numbers and so on.
''' </summary>
''' <remarks>
''' Use this class to <list>
''' <item> Fill an array with numbers. </item></list>
''' </remarks>
Public NotInheritable Class Signal

  ''' <summary>
  ''' The private constructor leaves only the shared members usable; no instance can be created.
  ''' </summary>
  Private Sub New()
    MyBase.New()
  End Sub

#Region " SIGNAL CONVERTERS "

  ''' <summary>
  ''' This is the number of degrees in one radian, 180 / pi.
  ''' </summary>
  Public Const DegreesPerRadian As Double = 57.29577951308232

  ''' <summary>Converts an angle in radians to angle in degrees.
  ''' </summary>
  ''' <param name="radians">Specifies the angle in radians.</param>
  ''' <returns>Double</returns>
  Public Shared Function ToDegrees(ByVal radians As Double) As Double
    ' Example: ToDegrees(Math.PI) gives 180 within rounding.
    Return radians * DegreesPerRadian
  End Function

  ''' <summary>
  ''' This is the number of radians in one degree, pi / 180, the reciprocal of DegreesPerRadian.
  ''' </summary>
  Public Const RadiansPerDegree As Double = 0.017453292519943295

  ''' <summary>Converts an angle in degrees to angle in radians.
  ''' </summary>
  ''' <param name="degrees">Specifies the angle in degrees.</param>
  ''' <returns>Double</returns>
  Public Shared Function ToRadians(ByVal degrees As Double) As Double
    ' Example: ToRadians(90) gives pi / 2 within rounding.
    Return degrees * RadiansPerDegree
  End Function

#End Region

#Region " SIGNAL GENERATORS "

  ''' <summary>Returns the DC level.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="level">Specifies the DC level.</param>
  Public Shared Function DC(ByVal level As Int32, ByVal elements As Int32) As Int32()
    ' An elements value of 0 gives an empty array because the upper bound becomes -1. The same
    ' holds for every generator below.
    Dim level_array() As Int32 = New Int32(elements - 1) {}
    Dim i As Int32
    For i = 0 To elements - 1
      level_array(i) = level
    Next
    Return level_array
  End Function

  ''' <summary>Returns the DC level.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="level">Specifies the DC level.</param>
  Public Shared Function DC(ByVal level As Int64, ByVal elements As Int32) As Int64()
    ' This is the same fill as the Int32 overload, for Int64 levels.
    Dim level_array() As Int64 = New Int64(elements - 1) {}
    Dim i As Int32
    For i = 0 To elements - 1
      level_array(i) = level
    Next
    Return level_array
  End Function

  ''' <summary>Returns the DC level.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="level">Specifies the DC level.</param>
  Public Shared Function DC(ByVal level As Single, ByVal elements As Int32) As Single()
    ' This is the same fill for Single levels.
    Dim level_array() As Single = New Single(elements - 1) {}
    Dim i As Int32
    For i = 0 To elements - 1
      level_array(i) = level
    Next
    Return level_array
  End Function

  ''' <summary>Returns the DC level.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="level">Specifies the DC level.</param>
  Public Shared Function DC(ByVal level As Double, ByVal elements As Int32) As Double()
    ' This is the same fill for Double levels.
    Dim level_array() As Double = New Double(elements - 1) {}
    Dim i As Int32
    For i = 0 To elements - 1
      level_array(i) = level
    Next
    Return level_array
  End Function

  ''' <summary>Returns the frequencies given the Sampling interval.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="sampleInterval">Specifies the Sampling interval.</param>
  Public Shared Function Frequencies(ByVal sampleInterval As Single, ByVal elements As Int32) As Single()
    ' The increment is 1 / (sampleInterval * elements), so element i is i times that reciprocal.
    ' Example: sampleInterval 0.001 and elements 1000 give 0, 1, 2 and so on. An integer divided
    ' by a Single stays Single, which selects the Single Ramp.
    Return Ramp(1 / (sampleInterval * elements), elements)
  End Function

  ''' <summary>Returns the frequencies given the Sampling interval.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="sampleInterval">Specifies the Sampling interval.</param>
  Public Shared Function Frequencies(ByVal sampleInterval As Double, ByVal elements As Int32) As Double()
    ' The Double division here selects the Double Ramp.
    Return Ramp(1 / (sampleInterval * elements), elements)
  End Function

  ''' <summary>
  ''' Returns a ramp with a specific increment.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements</param>
  ''' <param name="increment">Specifies the ramp increment.</param>
  Public Shared Function Ramp(ByVal increment As Double, ByVal elements As Int32) As Double()
    Dim rampedSignal(elements - 1) As Double

    For i As Int32 = 0 To elements - 1
      ' Each element is computed from its index rather than by adding the increment repeatedly, so
      ' rounding does not build up along the ramp.
      rampedSignal(i) = i * increment
    Next
    Return rampedSignal
  End Function

  ''' <summary>
  ''' Returns a ramp with a specific increment.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements</param>
  ''' <param name="increment">Specifies the ramp increment.</param>
  Public Shared Function Ramp(ByVal increment As Int32, ByVal elements As Int32) As Int32()
    Dim rampedSignal(elements - 1) As Int32

    For i As Int32 = 0 To elements - 1
      ' The product is an Int32 product. With Visual Basic's default overflow checking, a result
      ' beyond the Int32 range throws OverflowException instead of wrapping.
      rampedSignal(i) = i * increment
    Next
    Return rampedSignal
  End Function

  ''' <summary>
  ''' Returns a ramp with a specific increment.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements</param>
  ''' <param name="increment">Specifies the ramp increment.</param>
  Public Shared Function Ramp(ByVal increment As Single, ByVal elements As Int32) As Single()
    Dim rampedSignal(elements - 1) As Single

    For i As Int32 = 0 To elements - 1
      ' An Int32 index times a Single increment gives a Single, so each element is rounded only
      ' once.
      rampedSignal(i) = i * increment
    Next
    Return rampedSignal
  End Function

  ''' <summary>Returns a ramp with a specific increment and initial value.
  ''' </summary>
  ''' <param name="initialValue">Specifies the ramp
  ''' initial value.</param>
  ''' <param name="increment">Specifies the ramp increment.</param>
  ''' <param name="elements">Specifies the number of elements</param>
  Public Shared Function Ramp(ByVal initialValue As Double, ByVal increment As Double, _
    ByVal elements As Int32) As Double()
    Dim rampedSignal(elements - 1) As Double
    For i As Int32 = 0 To elements - 1
      ' Example: initialValue 1, increment 0.5 and elements 4 give 1, 1.5, 2 and 2.5.
      rampedSignal(i) = initialValue + i * increment
    Next
    Return rampedSignal
  End Function

  ''' <summary>Returns a ramp with a specific increment and initial value.
  ''' </summary>
  ''' <param name="initialValue">Specifies the ramp
  ''' initial value.</param>
  ''' <param name="increment">Specifies the ramp increment.</param>
  ''' <param name="elements">Specifies the number of elements</param>
  Public Shared Function Ramp(ByVal initialValue As Int32, ByVal increment As Int32, _
   ByVal elements As Int32) As Int32()
    Dim rampedSignal(elements - 1) As Int32
    For i As Int32 = 0 To elements - 1
      ' As in the other integer ramp, a sum or product beyond the Int32 range throws under default
      ' overflow checking.
      rampedSignal(i) = initialValue + i * increment
    Next
    Return rampedSignal
  End Function

  ''' <summary>Returns a ramp with a specific increment and initial value.
  ''' </summary>
  ''' <param name="initialValue">Specifies the ramp
  ''' initial value.</param>
  ''' <param name="increment">Specifies the ramp increment.</param>
  ''' <param name="elements">Specifies the number of elements</param>
  Public Shared Function Ramp(ByVal initialValue As Single, ByVal increment As Single, _
    ByVal elements As Int32) As Single()
    Dim rampedSignal(elements - 1) As Single
    For i As Int32 = 0 To elements - 1
      rampedSignal(i) = initialValue + i * increment
    Next
    Return rampedSignal
  End Function

  ''' <summary>Returns a random signal.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="seed">Specifies the seed so that the same sequence can be regenerated</param>
  Public Shared Function Random(ByVal seed As Double, ByVal elements As Int32) As Double()
    Dim Signal() As Double
    ' CInt rounds the seed to the nearest integer and sends halves to even, so seeds 2 and 2.5
    ' give the same sequence. A seed outside the Int32 range throws OverflowException.
    Dim Generator As New System.Random(CInt(seed))
    ReDim Signal(elements - 1)
    For s As Int32 = 0 To elements - 1
      ' NextDouble returns values from 0 up to, but not including, 1.
      Signal(s) = Generator.NextDouble
    Next
    Return Signal
  End Function

  ''' <summary>Returns a random signal.
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements.</param>
  ''' <param name="seed">Specifies the seed so that the same sequence can be regenerated</param>
  Public Shared Function Random(ByVal seed As Single, ByVal elements As Int32) As Single()
    Dim Signal() As Single
    ' Seed rounding here is the same as in the Double overload, so equal rounded seeds give equal
    ' sequences.
    Dim Generator As New System.Random(CInt(seed))
    ReDim Signal(elements - 1)
    For s As Int32 = 0 To elements - 1
      Signal(s) = CSng(Generator.NextDouble)
    Next
    Return Signal
  End Function

  ''' <summary>
  ''' Generates a sine wave
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements in the vector</param>
  ''' <param name="frequency">Specifies the number of frequency bins.</param>
  ''' <param name="phase">The phase at which to start.</param>
  Public Shared Function Sine(ByVal frequency As Single, ByVal phase As Single, ByVal elements As Int32) As Single()
    Dim Signal(elements - 1) As Single
    ' The step spreads frequency whole cycles over the array, at 2 pi times frequency divided by
    ' elements radians per sample. Example: frequency 2, phase 0 and elements 8 give a step of pi
    ' / 2 and values 0, 1, 0, -1, 0, 1, 0, -1 within rounding.
    Dim step_ As Double = 2 * Math.PI * frequency / elements
    For i As Int32 = 0 To elements - 1
      Signal(i) = CSng(Math.Sin(CDbl(phase)))
      ' phase is narrowed to Single after every step, so rounding error accumulates along the
      ' signal. The Double overload keeps the running phase in Double.
      phase = CSng(phase + step_)
    Next
    Return Signal
  End Function

  ''' <summary>
  ''' Generates a sine wave
  ''' </summary>
  ''' <param name="elements">Specifies the number of elements in the vector</param>
  ''' <param name="frequency">Specifies the number of frequency bins.</param>
  ''' <param name="phase">The phase at which to start.</param>
  Public Shared Function Sine(ByVal frequency As Double, ByVal phase As Double, ByVal elements As Int32) As Double()
    Dim Signal(elements - 1) As Double
    Dim step_ As Double = 2 * Math.PI * frequency / elements
    For i As Int32 = 0 To elements - 1
      ' phase is a ByVal copy, so advancing it here does not change the caller's value.
      Signal(i) = Math.Sin(phase)
      phase += step_
    Next
    Return Signal
  End Function

#End Region

End Class
