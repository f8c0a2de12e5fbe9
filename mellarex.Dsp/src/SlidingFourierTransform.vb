''' <summary>
''' Implements a "real time" FFT.  This filter assumes that a sub-vector is added
''' and a sub-vector is removed from the time vector and thus any 
''' frequency component must be expressed as an angle measured from the
''' previous value.
''' </summary>
Public Class SlidingFourierTransform
  Inherits FourierTransform

#Region " CONSTRUCTORS "

  ''' <summary>Instantiates a 'Real Time' Fourier transform object 
  ''' </summary>
  Public Sub New()
    ' The base is told the transform type here. Initialize must still run before Update, because
    ' Update reads the caches and tables that Initialize fills.
    MyBase.New(FourierTransformType.Sliding)
  End Sub

#End Region

#Region " IDisposable "

  Private disposed As Boolean
  ''' <summary> Overrides the parent class method to dispose of the object and cleanup all of the
  ''' managed and unmanaged resources. </summary>
  ''' <param name="disposing"> Set to True to dispose the object from the FOURIER TRANSFORM code. </param>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The Finally block makes the base Dispose run on every call, including repeated ones, even if
    ' the local cleanup throws.
    Try
      ' clean up if not disposed.
      If Not Me.disposed Then
        ' this is done during the disposal of the parent class to avoid cleaning up when called 
        ' from the Finalize part of the garbage collection process.
        If disposing Then
          ' Free managed resources.
          GC.SuppressFinalize(Me)
        End If
        ' The flag stops the local cleanup from repeating; it does not stop the base call in
        ' Finally.
        Me.disposed = True
      End If
    Finally
      ' call the base class version of this method.
      MyBase.Dispose(disposing)
    End Try
  End Sub

#End Region

#Region " METHODS "

  ''' <summary>Initializes the sliding filters.</summary>
  ''' <param name="reals"></param>
  ''' <param name="imaginaries"></param>
  Public Sub Initialize(ByVal reals As Double(), ByVal imaginaries As Double())
    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If
    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If
    If reals.Length <> imaginaries.Length Then
      ' The two arrays form one complex series, so they must be the same length.
      Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
    End If
    ' After these checks, the starting spectrum is copied into the cache and the per-bin cosine
    ' and sine tables are built for this length. Update walks both, so this must run first, and
    ' must run again if the length changes.
    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
    End If
    ' setup the real array.
    MyBase.CopyToCache(reals, imaginaries)
    ' build the Doppler tables
    MyBase.BuildDftTables(reals.Length)
  End Sub

  ''' <summary>Initializes the sliding filters.</summary>
  ''' <param name="reals"></param>
  ''' <param name="imaginaries"></param>
  Public Sub Initialize(ByVal reals() As Single, ByVal imaginaries() As Single)
    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If
    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If
    If reals.Length <> imaginaries.Length Then
      ' This length rule is the same as in the Double overload, because the cache and tables are
      ' built from reals.Length.
      Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
    End If
    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
    End If
    ' setup the real array.
    MyBase.CopyToCache(reals, imaginaries)
    ' build the Doppler tables
    MyBase.BuildDftTables(reals.Length)
  End Sub

  ''' <summary>Returns true if the filter is valid.</summary>
  ''' <remarks>
  ''' This filter assumes that new values are added to the 
  ''' imaginaries array, e.g. samples at the end of the time series array (Timeseries Array) and 
  ''' the old values are removed from the time series.  To keep some symmetry
  ''' with the new values, which are placed on the right of the TimeSeries Array, 
  ''' the values from the left of the TimeSeries Array are removed.  Thus as more 
  ''' values are "sampled, the array is slid to the left (newest information) 
  ''' and the number of points to the right of the filter range is reduced.
  ''' The visual impression is of a "rolling window" that is narrower as it
  ''' glides further to the right.
  ''' <para>The calculations are derived from this "tail recursive" formula:</para>
  ''' <para>e^[w(frequency)t](eMs) = cos(wt) + j sin(wt)</para>
  ''' <para>e^[w(frequency)t](eMs+N) = cos(wt+wN)+ j sin(wt+wN)</para>
  ''' <para>= cos(wt)cos(wN)-sin(wt)sin(wN)</para>
  ''' <para>+ j[sin(wt)cos(wN)+cos(wt)sin(wN)]</para>
  ''' <para>Where:</para>
  ''' <para>wt = 2 pi (frequency) w rad/sec</para>
  ''' <para>s = samples</para>
  ''' <para>w = 2 pi (frequency)[(rad/sec)/f]</para>
  ''' <para>t = 1/f sec</para>
  ''' <para>j = sqrt(-1) imaginary unit</para>
  ''' <para>For N = 1:</para>
  ''' <para>e^[w(frequency)t](eMs-1) = cos(wt-w) + j sin(wt-w)</para>
  ''' <para>e^[w(frequency)t](eMs) = cos(wt)cos(w)-sin(wt)sin(w)</para>
  ''' <para>+ j[sin(wt)cos(w)+cos(wt)sin(w)]</para>
  ''' <para>Where for each frequency w and value n, cos(w) sin(w) are fixed and</para>
  ''' <para>cos(wn) and sin(wn) are pre-calculated in a look up table of 
  ''' frequencies by samples.</para>
  ''' <para>The recursion formula simplifies to:</para>
  ''' <para>tReal = tReal(n-1)+newSample(real)-oldSample(real)</para>
  ''' <para>tImaginary = tImaginary(n-1)+newSample(imaginary)</para>
  ''' <para>-oldSample(imaginary)</para>
  ''' <para>newReal = cos(wn)tReal - sin(wn)tImaginary</para>
  ''' <para>newImaginary = cos(wn)tImaginary + sin(wn)tReal</para>
  ''' <para>tReal(n+1) = newReal </para>
  ''' <para>tImaginary(n+1) = newImaginary</para>
  ''' frequency.
  ''' </remarks>
  ''' <param name="newReal">The value of the leaving "real" sample.</param>
  ''' <param name="newImaginary">The value of the leaving "imaginary" sample.</param>
  ''' <param name="oldReal">The value of the leaving "real" sample.</param>
  ''' <param name="oldImaginary">The value of the leaving "imaginary" sample.</param>
  Public Overloads Function Update(ByVal newReal As Double, ByVal newImaginary As Double, _
                                   ByVal oldReal As Double, ByVal oldImaginary As Double) As Boolean

    ' get the change in the samples
    Dim tSampleR As Double = newReal - oldReal
    ' The sample difference is taken first because newReal and newImaginary are reused as scratch
    ' inside the loop. After the first bin they no longer hold the caller's values.
    Dim tSampleI As Double = newImaginary - oldImaginary
    ' Every cached bin is updated, so each call costs one pass over all N bins, whatever the size
    ' of the change.
    Dim ls As Int32 = RealCache.Length - 1
    For ns As Int32 = 0 To ls
      ' The same entering-minus-leaving difference is added to every bin, which is the first half
      ' of the sliding recurrence. The cache holds the result of Initialize or of the previous
      ' Update.
      newReal = RealCache(ns) + tSampleR
      newImaginary = ImaginaryCache(ns) + tSampleI
      ' formula: e^[w(frequency)t](eMs+N) = cos(wt+wN)+ j sin(wt+wN) 
      ' = cos(wt)cos(wN)-sin(wt)sin(wN)+ j[sin(wt)cos(wN)+cos(wt)sin(wN)]
      RealCache(ns) = CosineTable(ns) * newReal - SineTable(ns) * newImaginary
      ' The bin is then rotated by its table angle. Both lines read the unrotated sums held in
      ' newReal and newImaginary, so writing RealCache first does not disturb the imaginary
      ' result. Example: cache 2 + 0j, difference 1 + 0j, cosine 0 and sine 1 give 3 + 0j, which
      ' rotates to 0 + 3j.
      ImaginaryCache(ns) = CosineTable(ns) * newImaginary + SineTable(ns) * newReal
    Next

    Return True

  End Function

  ''' <summary>Returns true if the filter is valid.</summary>
  ''' <remarks>This filter assumes that new values are added to the 
  ''' imaginaries array, e.g. samples at the end of the time series array (Timeseries Array) and 
  ''' the old values are removed from the time series.  To keep some symmetry
  ''' with the new values, which are placed on the right of the TimeSeries Array, 
  ''' the values from the left of the TimeSeries Array are removed.  Thus as more 
  ''' values are "sampled, the array is slid to the left (newest information) 
  ''' and the number of points to the right of the filter range is reduced.
  ''' The visual impression is of a "rolling window" that is narrower as it
  ''' glides further to the right.
  ''' <para>The calculations are derived from this "tail recursive" formula:</para>
  ''' <para>e^[w(frequency)t](eMs) = cos(wt) + j sin(wt)</para>
  ''' <para>e^[w(frequency)t](eMs+N) = cos(wt+wN)+ j sin(wt+wN)</para>
  ''' <para>= cos(wt)cos(wN)-sin(wt)sin(wN)</para>
  ''' <para>+ j[sin(wt)cos(wN)+cos(wt)sin(wN)]</para>
  ''' <para>Where:</para>
  ''' <para>wt = 2 pi (frequency) w rad/sec</para>
  ''' <para>s = samples</para>
  ''' <para>w = 2 pi (frequency)[(rad/sec)/f]</para>
  ''' <para>t = 1/f sec</para>
  ''' <para>j = sqrt(-1) imaginary unit</para>
  ''' <para>For N = 1:</para>
  ''' <para>e^[w(frequency)t](eMs-1) = cos(wt-w) + j sin(wt-w)</para>
  ''' <para>e^[w(frequency)t](eMs) = cos(wt)cos(w)-sin(wt)sin(w)</para>
  ''' <para>+ j[sin(wt)cos(w)+cos(wt)sin(w)]</para>
  ''' <para>Where for each frequency w and value n, cos(w) sin(w) are fixed and</para>
  ''' <para>cos(wn) and sin(wn) are pre-calculated in a look up table of 
  ''' frequencies by samples.</para>
  ''' <para>The recursion formula simplifies to:</para>
  ''' <para>tReal = tReal(n-1)+newSample(real)-oldSample(real)</para>
  ''' <para>tImaginary = tImaginary(n-1)+newSample(imaginary)</para>
  ''' <para>-oldSample(imaginary)</para>
  ''' <para>newReal = cos(wn)tReal - sin(wn)tImaginary</para>
  ''' <para>newImaginary = cos(wn)tImaginary + sin(wn)tReal</para>
  ''' <para>tReal(n+1) = newReal </para>
  ''' <para>tImaginary(n+1) = newImaginary</para>
  ''' frequency.
  ''' </remarks>
  ''' <param name="newReal">The value of the leaving "real" sample.</param>
  ''' <param name="newImaginary">The value of the leaving "imaginary" sample.</param>
  ''' <param name="oldReal">The value of the leaving "real" sample.</param>
  ''' <param name="oldImaginary">The value of the leaving "imaginary" sample.</param>
  Public Overloads Function Update(ByVal newReal As Single, ByVal newImaginary As Single, _
                                   ByVal oldReal As Single, ByVal oldImaginary As Single) As Boolean

    ' get the change in the samples
    Dim tSampleR As Single = newReal - oldReal
    ' As in the Double overload, the difference must be captured before the parameters are reused
    ' as scratch.
    Dim tSampleI As Single = newImaginary - oldImaginary
    Dim ls As Int32 = RealCache.Length - 1
    For ns As Int32 = 0 To ls
      ' CSng rounds each sum to Single before the rotation, so every update of this overload keeps
      ' only Single precision for the sums.
      newReal = CSng(RealCache(ns) + tSampleR)
      newImaginary = CSng(ImaginaryCache(ns) + tSampleI)
      ' formula: e^[w(frequency)t](eMs+N) = cos(wt+wN)+ j sin(wt+wN) 
      ' = cos(wt)cos(wN)-sin(wt)sin(wN)+ j[sin(wt)cos(wN)+cos(wt)sin(wN)]
      RealCache(ns) = CosineTable(ns) * newReal - SineTable(ns) * newImaginary
      ' The rotation is the same as in the Double overload, reading the unrotated sums for both
      ' parts.
      ImaginaryCache(ns) = CosineTable(ns) * newImaginary + SineTable(ns) * newReal
    Next

    Return True

  End Function

#End Region

End Class
