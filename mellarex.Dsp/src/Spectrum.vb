''' <summary> Defines a class that handles the Spectrum studies.
''' </summary>
Public Class Spectrum
  Implements IDisposable

  Public Sub New(ByVal fourierTransform As FourierTransform)
    MyBase.new()
    ' The transform reference is kept, not rebuilt. HalfSpectrumLength, TimeSeriesLength, Filter
    ' and Calculate all work through it.
    _fourierTransform = fourierTransform
  End Sub

  ''' <summary> Cleans up unmanaged resources when the parent class is disposed. </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    ' The argument True selects the managed cleanup path of the overridable Dispose.
    Me.Dispose(True)
  End Sub

  Private disposed As Boolean = False
  ''' <summary> Cleans up unmanaged resources when the parent class is disposed. </summary>
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' The flag makes every Dispose call after the first do nothing.
    If Not Me.disposed Then
      If disposing Then
        ' Only references are dropped here. Afterwards the properties and methods that go through
        ' the transform can no longer be used.
        _fourierTransform = Nothing
        _taperWindow = Nothing
        GC.SuppressFinalize(Me)
      End If
      Me.disposed = True
    End If
  End Sub

  Private _fourierTransform As FourierTransform

  ''' <summary>Gets the Fourier transform engine for calculating the spectrum.</summary>
  Protected ReadOnly Property FourierTransform() As FourierTransform
    Get
      Return _fourierTransform
    End Get
  End Property

  ''' <summary> Returns the spectrum length. </summary>
  Public ReadOnly Property HalfSpectrumLength() As Int32
    Get
      ' The value is taken from the transform, so it reflects whatever length the transform
      ' currently holds.
      Return _fourierTransform.HalfSpectrumLength
    End Get
  End Property

  Private _isScaleFft As Boolean
  ''' <summary> Returns True if the FFT is to be scaled so that the inverse FFT
  ''' results in the original Time series. </summary>
  Public Property IsScaleFft() As Boolean
    Get
      Return _isScaleFft
    End Get
    Set(ByVal Value As Boolean)
      _isScaleFft = Value
    End Set
  End Property

  Private _isRemoveMean As Boolean
  ''' <summary>Gets or sets the remove mean option before calculating the spectrum.</summary>
  Public Property IsRemoveMean() As Boolean
    Get
      Return _isRemoveMean
    End Get
    Set(ByVal Value As Boolean)
      _isRemoveMean = Value
    End Set
  End Property

  ''' <summary>Returns the square root of the power of the taper window relative
  ''' to that of an unprocessed time series.</summary>
  Public ReadOnly Property TaperWindowPower() As Double
    Get
      ' Without a window the power counts as 1, so the scale factor in Calculate reduces to 1 / N.
      If _taperWindow Is Nothing Then
        Return 1
      Else
        Return _taperWindow.Power
      End If
    End Get
  End Property

  ''' <summary> Returns the time series length. </summary>
  Public ReadOnly Property TimeSeriesLength() As Int32
    Get
      Return _fourierTransform.TimeSeriesLength
    End Get
  End Property

  Private _samplingRate As Double
  ''' <summary>Gets or sets the sampling rate of the time series.</summary>
  Public Property SamplingRate() As Double
    Get
      Return _samplingRate
    End Get
    Set(ByVal Value As Double)
      _samplingRate = Value
    End Set
  End Property

  Private _taperFilter As TaperFilter
  ''' <summary>Gets or sets the filter used for tapering the spectrum.</summary>
  Public Property TaperFilter() As TaperFilter
    Get
      Return _taperFilter
    End Get
    Set(ByVal Value As TaperFilter)
      _taperFilter = Value
    End Set
  End Property

  Private _taperWindow As TaperWindow
  ''' <summary>Gets the window applied to the time series.</summary>
  Public Property TaperWindow() As TaperWindow
    Get
      Return _taperWindow
    End Get
    Set(ByVal Value As TaperWindow)
      _taperWindow = Value
    End Set
  End Property

  ''' <summary>Applies the maximum filter.  Serves as the basis for specific
  ''' filters.  Input data and parameters needed by the filter are defined
  ''' by the specific filter.  For digital filters these could be the numerator
  ''' and denominator coefficients.</summary>
  Public Sub ApplyFilter(ByVal reals() As Double, ByVal imaginaries() As Double)

    If _taperFilter Is Nothing Then
      ' SamplingRate must also be set beforehand. It starts at zero, and the filter converts every
      ' frequency to a bin with it.
      Throw New ArgumentNullException("_taperFilter")
    End If

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer than 1")
    End If

    ' The filter changes both arrays in place. For Double arrays, invalid settings throw from
    ' Taper before any bin is altered.
    _taperFilter.Taper(Me.SamplingRate, reals, imaginaries)

  End Sub

  ''' <summary>Applies the maximum filter.  Serves as the basis for specific
  ''' filters.  Input data and parameters needed by the filter are defined
  ''' by the specific filter.  For digital filters these could be the numerator
  ''' and denominator coefficients.</summary>
  Public Sub ApplyFilter(ByVal reals() As Single, ByVal imaginaries() As Single)

    If _taperFilter Is Nothing Then
      Throw New ArgumentNullException("_taperFilter")
    End If

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
    End If

    ' This is the same delegation for Single arrays, through the Taper overload that skips the
    ' up-front validation.
    _taperFilter.Taper(Me.SamplingRate, reals, imaginaries)

  End Sub

  ''' <summary>A high pass filter.</summary>
  ''' <remarks>
  ''' This filter conditions the time series by removing the values below the 
  ''' cut-off filter frequency.  Unlike <see cref="FrequencyDomainFilter.TaperSpectrum">taper spectrum</see>
  ''' function, the filtering algorithm scales the real and imaginary values
  ''' before applying the filter. In addition the first two and the last two
  ''' filtered frequencies are set to zero thus making the average zero. 
  ''' </remarks>
  Public Sub Filter(ByVal reals() As Double)
    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If
    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
    End If
    ' The imaginary part is a new zero-filled buffer the same length as reals, so the forward
    ' transform starts from a purely real series. The caller never sees this buffer.
    Dim imaginaries() As Double = New Double() {}
    ReDim imaginaries(reals.Length - 1)

    ' perform a real FFT
    Me.FourierTransform.Forward(reals, imaginaries)

    ' Rescale the FFT so that it will be consistent with the FFT scaling
    ' applied by the instruments
    Dim scaleFactor As Double = 1 / reals.Length
    ' Every bin is divided by N before filtering. Example: 1024 samples give a factor of 1 / 1024.
    Manager.Scale(reals, scaleFactor)
    Manager.Scale(imaginaries, scaleFactor)

    ' apply digital filter
    If _taperFilter IsNot Nothing AndAlso _taperFilter.FilterType <> TaperFilterType.None Then
      ' The guard keeps ApplyFilter, which throws when no filter is set, from running without one,
      ' and skips the work for None. After this, the inverse transform turns the filtered bins
      ' back into reals.
      ApplyFilter(reals, imaginaries)
    End If

    ' perform an inverse transform
    Me.FourierTransform.Inverse(reals, imaginaries)

  End Sub

  ''' <summary>A high pass filter.</summary>
  ''' <remarks>
  ''' This filter conditions the time series by removing the values below the 
  ''' cut-off filter frequency.  Unlike <see cref="FrequencyDomainFilter.TaperSpectrum">taper spectrum</see>
  ''' function, the filtering algorithm scales the real and imaginary values
  ''' before applying the filter. In addition the first two and the last two
  ''' filtered frequencies are set to zero thus making the average zero. 
  ''' </remarks>
  Public Sub Filter(ByVal reals() As Single)
    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If
    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
    End If
    Dim imaginaries() As Single = New Single() {}
    ReDim imaginaries(reals.Length - 1)
    ' perform a real FFT
    Me.FourierTransform.Forward(reals, imaginaries)

    ' Rescale the FFT so that it will be consistent with the FFT scaling
    ' applied by the instruments
    Dim scaleFactor As Single = CSng(1 / reals.Length)
    ' The Single version computes 1 / N in Double and rounds it to Single before scaling.
    Manager.Scale(reals, scaleFactor)
    Manager.Scale(imaginaries, scaleFactor)

    ' apply digital filter
    If _taperFilter IsNot Nothing AndAlso _taperFilter.FilterType <> TaperFilterType.None Then
      ApplyFilter(reals, imaginaries)
    End If
    ' perform an inverse transform
    Me.FourierTransform.Inverse(reals, imaginaries)
  End Sub

  ''' <summary>Main entry point for calculating the spectrum with a Hamming taper function.</summary>
  ''' <param name="reals"></param>
  ''' <param name="imaginaries"></param>
  Public Sub Calculate(ByVal reals() As Single, ByVal imaginaries() As Single)

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    If reals.Length <> imaginaries.Length Then
      ' Both arrays are scaled and filtered bin by bin together, and the filter mirrors indices
      ' from the length of reals, so their lengths must match.
      Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
    End If

    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
    End If

    ' remove the mean if specified
    If IsRemoveMean Then
      ' Mean removal comes before windowing. Once the window has multiplied the samples,
      ' subtracting one constant no longer cancels the offset.
      Manager.RemoveMean(reals)
    End If

    ' set the taper window.
    If TaperWindow IsNot Nothing Then
      ' Only reals is windowed; imaginaries reaches the transform as supplied.
      Me.TaperWindow.Apply(reals)
    End If

    ' execute the forward FFT
    Me.FourierTransform.Forward(reals, imaginaries)

    ' scale results to data size and taper window power
    If IsScaleFft Then
      ' The factor divides by N and by the square root of TaperWindowPower, so a window with lower
      ' power gets a larger factor. Example: N = 1024 with TaperWindowPower 0.25 gives 1 / (0.5 *
      ' 1024) = 1 / 512, and with no window the factor is 1 / 1024.
      Dim scaleFactor As Single = CSng(1 / (Math.Sqrt(TaperWindowPower) * reals.Length))
      Manager.Scale(reals, scaleFactor)
      Manager.Scale(imaginaries, scaleFactor)
    End If

    ' apply digital filter
    If _taperFilter IsNot Nothing AndAlso _taperFilter.FilterType <> TaperFilterType.None Then
      ' Filtering acts on the already scaled spectrum. The arrays therefore end up holding the
      ' transform after mean removal, windowing, scaling and filtering, each applied only if
      ' enabled.
      ApplyFilter(reals, imaginaries)
    End If

  End Sub

  ''' <summary>Main entry point for calculating the spectrum with a Hamming taper function.</summary>
  ''' <param name="reals"></param>
  ''' <param name="imaginaries"></param>
  Public Sub Calculate(ByVal reals() As Double, ByVal imaginaries() As Double)

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    If reals.Length <> imaginaries.Length Then
      Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
    End If

    If reals.Length < 2 Then
      Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
    End If

    ' remove the mean if specified
    If IsRemoveMean Then
      Manager.RemoveMean(reals)
    End If

    ' set the taper window.
    If TaperWindow IsNot Nothing Then
      Me.TaperWindow.Apply(reals)
    End If

    ' execute the forward FFT
    Me.FourierTransform.Forward(reals, imaginaries)

    ' scale results to data size and taper window power
    If IsScaleFft Then
      ' This computes the same factor as the Single overload but keeps it in Double.
      Dim scaleFactor As Double = 1 / (Math.Sqrt(TaperWindowPower) * reals.Length)
      Manager.Scale(reals, scaleFactor)
      Manager.Scale(imaginaries, scaleFactor)
    End If

    ' apply digital filter
    If _taperFilter IsNot Nothing AndAlso _taperFilter.FilterType <> TaperFilterType.None Then
      ApplyFilter(reals, imaginaries)
    End If

  End Sub

End Class
