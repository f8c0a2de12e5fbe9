''' <summary>
''' Defines an abstract class for Fourier Transforms.
''' </summary>
''' <remarks>Provides the base for including other forward and inverse
''' transforms by this library as well as any additional forward or
''' inverse transforms implemented by users.
''' 
''' NOTE: when a transform is copied to a file, arrays are padded to 1 below the
''' lower bound.  For instance, a one-based array is zero padded so that
''' its first data element is set to zero so that it can be processed
''' with any typical zero-based algorithm. 
''' </remarks>
Public MustInherit Class FourierTransform
    Implements IDisposable

#Region " CONSTRUCTION "

    ''' <summary>
    ''' Initializes this instance.
    ''' </summary>
    Protected Sub New(ByVal transformType As Dsp.FourierTransformType)
        ' The concrete class fixes its transform type here. The field is assigned nowhere else,
        ' and TransformType only reads it back.
        Me._transformType = transformType
    End Sub

#End Region

#Region " Disposable Support "

    ''' <summary>
    ''' Disposes of this instance.
    ''' </summary>
    ''' <remarks>
    ''' Executes in two distinct scenarios.
    ''' 
    ''' If disposing is true, the method has been called directly
    ''' or indirectly by a user's code, and managed and unmanaged resources
    ''' can be disposed.
    ''' 
    ''' If disposing equals false, the method has been called by the
    ''' runtime from inside the object finalizer and you should not reference
    ''' other objects. Only unmanaged resources can be disposed.
    ''' </remarks>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Runs the full cleanup path, which drops the tables and caches and suppresses
        ' finalization.
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Gets or sets the disposed status.
    ''' </summary>
    ''' <value><c>True</c> if disposed; False otherwise.</value>
    Private disposed As Boolean

    ''' <summary>
    ''' Disposes of this instance.
    ''' </summary>
    ''' <param name="disposing"><c>True</c> if this instance is disposing.</param>
    ''' <remarks>
    ''' Executes in two distinct scenarios.
    ''' 
    ''' If disposing is true, the method has been called directly
    ''' or indirectly by a user's code, and managed and unmanaged resources
    ''' can be disposed.
    ''' 
    ''' If disposing equals false, the method has been called by the
    ''' runtime from inside the object finalizer and you should not reference
    ''' other objects. Only unmanaged resources can be disposed.
    ''' </remarks>
    Protected Overridable Overloads Sub Dispose(ByVal disposing _
      As Boolean)

        ' Check to see if Dispose has already been called.
        If Not Me.disposed Then
            ' If disposing equals True, dispose all managed 
            ' and unmanaged resources.
            If disposing Then
                ' Manually dispose managed resources here.

                Me._sineTable = Nothing
                ' Clearing the table and cache references lets the garbage collector reclaim these
                ' four arrays of roughly N Doubles each.
                Me._cosineTable = Nothing
                Me._realCache = Nothing
                Me._imaginaryCache = Nothing

                ' suppress finalization of this disposed instance.
                GC.SuppressFinalize(Me)

            End If

            ' Set even when disposing is False, so the cleanup block runs at most once per
            ' instance.
            Me.disposed = True

        End If

    End Sub

    ''' <summary>
    ''' Destroys this instance
    ''' </summary>
    ''' <remarks>
    ''' Used as a fail safe the runtime calls the instance finalizer 
    ''' if the user does not call <see Cref="Dispose()">Dispose.</see>
    ''' </remarks>
    Protected Overrides Sub Finalize()
        Dispose(False)

        ' Chains to the Object finalizer after this class's cleanup.
        MyBase.Finalize()

    End Sub

#End Region

#Region " PROPERTIES "

    Private _elementCount As Integer

    ''' <summary>
    ''' Gets or sets the number of elements in the time series array or
    ''' the size of the data in the transform.
    ''' </summary>
    ''' <remarks>Does not set the length of the transformed data array.
    ''' </remarks>
    Protected Overridable Property ElementCount() As Integer
        Get
            Return _elementCount
        End Get
        Set(ByVal value As Integer)
            ' Setting the count also sets the time series length and recomputes the half spectrum,
            ' so the three stay consistent as long as callers go through this property.
            _elementCount = value
            _timeSeriesLength = value
            ' The division is floating point, hence the Floor: 8 elements give 4 + 1 = 5 bins and
            ' 7 give 3 + 1 = 4, counting the zero-frequency bin.
            _halfSpectrumLength = CInt(Math.Floor(_timeSeriesLength / 2) + 1)
        End Set
    End Property

    ''' <summary>
    ''' Performs an in-place forward Fourier Transform.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    ''' <remarks>This is an abstract function that will be overwritten by the children classes.</remarks>
    Public Overridable Function Forward(ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
    End Function

    ''' <summary>
    ''' Performs an in-place forward Fourier Transform.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    ''' <remarks>This is an abstract function that will be overwritten by the children classes.</remarks>
    Public Overridable Function Forward(ByVal reals() As Single, ByVal imaginaries() As Single) As Boolean
    End Function

    ''' <summary>
    ''' Processes an in-place inverse Fourier Transform using the forward 
    ''' transform of same class.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    Public Function Inverse(ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean

        ' The checks run here, before the argument swap, so errors name the caller's parameters
        ' rather than the swapped ones.
        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")
        If reals.Length <> imaginaries.Length Then Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
        ' Fewer than two samples are rejected, matching the minimum the table builders accept. The
        ' call below runs Forward with the arrays swapped, which leaves the unscaled inverse in
        ' place: forward output [4, 0, 0, 0] becomes reals [4, 4, 4, 4], N times the original [1,
        ' 1, 1, 1].
        If reals.Length < 2 Then Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")

        ' process the inverse transform by switching the real and imaginary parts and inverting the results.
        Return Forward(imaginaries, reals)

    End Function

    ''' <summary>
    ''' Processes an in-place inverse Fourier Transform using the forward
    ''' transform of same class.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    Public Function Inverse(ByVal reals() As Single, ByVal imaginaries() As Single) As Boolean

        ' Same checks as the Double overload, for the same reason.
        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")
        If reals.Length <> imaginaries.Length Then Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
        ' Swapping the arrays leaves Forward's real output in the caller's imaginaries and its
        ' imaginary output in the caller's reals, which undoes the swap. The base Forward has no
        ' body, so this has effect only where a derived class overrides the Single Forward.
        If reals.Length < 2 Then Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")

        ' process the inverse transform by switching the real and imaginary parts and inverting the results.
        Return Forward(imaginaries, reals)

    End Function

    ''' <summary>
    ''' Set only through ElementCount, and zero until that has been set.
    ''' </summary>
    Private _halfSpectrumLength As Integer

    ''' <summary>
    ''' Gets the maximum length of the half spectrum.
    ''' </summary>
    Public ReadOnly Property HalfSpectrumLength() As Integer
        Get
            Return _halfSpectrumLength
        End Get
    End Property

    ''' <summary>
    ''' Always equal to ElementCount once that is set; exposed separately for public reading.
    ''' </summary>
    Private _timeSeriesLength As Integer

    ''' <summary>
    ''' Gets the length of the time series.
    ''' </summary>
    Public ReadOnly Property TimeSeriesLength() As Integer
        Get
            Return _timeSeriesLength
        End Get
    End Property

    Private _transformType As Dsp.FourierTransformType

    ''' <summary>
    ''' Gets the transform type.
    ''' </summary>
    ''' <remarks>The transform type is implemented by the child classes.
    ''' </remarks>
    Public ReadOnly Property TransformType() As Dsp.FourierTransformType
        Get
            Return _transformType
        End Get
    End Property

#End Region

#Region " DFT SUPPORT "

    ''' <summary>
    ''' Holds the cosines of the table angles, filled by BuildDftTables or BuildShiftedDftTables;
    ''' derived classes read it through CosineTable, and the sine table below mirrors it.
    ''' </summary>
    Private _cosineTable() As Double

    ''' <summary>
    ''' Returns the non-shared cosine table.
    ''' </summary>
    Protected Function CosineTable() As Double()
        Return _cosineTable
    End Function

    Private _sineTable() As Double

    ''' <summary>
    ''' Returns the non-shared sine table.
    ''' </summary>
    Protected Function SineTable() As Double()
        Return _sineTable
    End Function

    ''' <summary>
    ''' Holds a copy of the input real part, so Forward can overwrite the caller's array while still
    ''' reading the original samples.
    ''' </summary>
    Private _realCache() As Double

    ''' <summary>
    ''' Returns the real part cache.
    ''' </summary>
    Protected Function RealCache() As Double()
        Return _realCache
    End Function

    ''' <summary>
    ''' The imaginary counterpart of the real cache, filled by the same CopyToCache call.
    ''' </summary>
    Private _imaginaryCache() As Double

    ''' <summary>
    ''' Returns the imaginary part cache.
    ''' </summary>
    Protected Function ImaginaryCache() As Double()
        Return _imaginaryCache
    End Function

    ''' <summary>
    ''' Size of the tables last built by either builder. Because both share it, a call with the size
    ''' last used by the other builder keeps that builder's layout.
    ''' </summary>
    Private _dftTablesSize As Integer

    ''' <summary>
    ''' Constructs the tables needed to run the sliding transform.
    ''' </summary>
    ''' <param name="elementCount">The number of elements in the time series, which corresponds
    ''' to the size of each data block.</param>
    Protected Function BuildShiftedDftTables(ByVal elementCount As Integer) As Boolean

        ' N of 0 or 1 is rejected, leaving the tables as they were.
        If elementCount <= 1 Then Throw New ArgumentOutOfRangeException("elementCount", elementCount, "Must be greater than 1")

        ' Tables are rebuilt only when the size changes, so repeated transforms of the same length
        ' reuse them.
        If Me._dftTablesSize <> elementCount Then

            Me._dftTablesSize = elementCount

            Dim angle As Double
            Dim cosineStep, cosine, cosine2 As Double
            Dim sine, sine2, sineStep As Double
            Dim lowerIndex, middleIndex As Integer

            ReDim Me._cosineTable(elementCount - 1)
            ReDim Me._sineTable(elementCount - 1)

            ' Unlike BuildDftTables, this builder also sizes both caches to exactly N elements.
            ReDim Me._realCache(elementCount - 1)
            ReDim Me._imaginaryCache(elementCount - 1)

            ' One step of -2*pi/N. Each table entry comes from rotating the previous one by this
            ' angle instead of calling Cos and Sin for every entry.
            angle = -(2 * Math.PI) / Convert.ToDouble(elementCount) ' calculate the phase angle

            cosineStep = Math.Cos(angle)
            sineStep = Math.Sin(angle)

            middleIndex = elementCount - 1
            cosine2 = 1
            ' The last entry is the full turn, cos 1 and sin 0, and the table is filled working
            ' from it.
            Me._cosineTable(middleIndex) = cosine2
            sine2 = 0
            Me._sineTable(middleIndex) = sine2

            lowerIndex = 0
            Do

                ' Entries are filled from both ends, with the mirrored slot using cos(-a) = cos a
                ' and sin(-a) = -sin a. For N = 4 the result is cosine [0, -1, 0, 1] and sine [-1,
                ' 0, 1, 0], so index j holds angle -(j + 1) * 2*pi/N, one step ahead of
                ' BuildDftTables and negated.
                cosine = cosine2 * cosineStep + sine2 * sineStep
                sine = cosine2 * sineStep - sine2 * cosineStep

                cosine2 = cosine
                sine2 = -sine

                Me._cosineTable(lowerIndex) = cosine
                Me._sineTable(lowerIndex) = sine

                middleIndex -= 1

                Me._cosineTable(middleIndex) = cosine2
                Me._sineTable(middleIndex) = sine2

                ' The loop stops when the two ends meet; a slot reached from both sides is written
                ' twice with equal values, since the angle and its mirror coincide there.
                lowerIndex += 1

            Loop While lowerIndex < middleIndex

        End If

        ' Returns True whether or not the tables were rebuilt.
        Return True

    End Function

    ''' <summary>
    ''' Constructs the DFT tables. We do this to reduce computations within the
    ''' DFT implementation. 
    ''' </summary>
    ''' <param name="elementCount">The size of the DFT, which is the size of the time series.</param>
    ''' <remarks>When completed, the cosine table keeps cos(th) and the sine table keeps sin(th) for
    ''' 0 &lt; th &lt; 2*pi in steps 2*pi/N, where N is the size of the DFT. If the data is as below:
    ''' 
    ''' k  :  0   1   2   3  
    ''' a =  1  .5  -.5  -.5
    ''' b =  0  .5  -.5   .5
    ''' </remarks>
    Protected Function BuildDftTables(ByVal elementCount As Integer) As Boolean

        ' Same size rule as the shifted builder. Unlike it, this one leaves the caches alone,
        ' since CopyToCache sizes them.
        If elementCount <= 1 Then Throw New ArgumentOutOfRangeException("elementCount", elementCount, "Must be greater than 1")

        If Me._dftTablesSize <> elementCount Then
            Me._dftTablesSize = elementCount

            Dim angle As Double
            Dim cosineStep, sineStep, cosine, sine As Double
            Dim cosine2 As Double
            Dim sine2 As Double
            Dim lowerIndex, middleIndex As Integer

            ReDim Me._cosineTable(elementCount - 1)
            ReDim Me._sineTable(elementCount - 1)

            ' The step angle 2*pi/N; entry k ends up holding the cos and sin of k times this
            ' angle.
            angle = (2 * Math.PI) / Convert.ToDouble(elementCount)
            cosineStep = Math.Cos(angle)
            sineStep = Math.Sin(angle)

            lowerIndex = 0
            middleIndex = elementCount
            sine2 = 0
            cosine2 = 1
            ' Index 0 is angle zero: cos 1 and sin 0.
            Me.CosineTable()(lowerIndex) = cosine2
            Me.SineTable()(lowerIndex) = sine2

            Do

                ' complex rotation
                cosine = (cosine2 * cosineStep) - (sine2 * sineStep)
                ' Each pass rotates the last angle forward by one step, using the angle-addition
                ' formulas for cos(a + step) and sin(a + step).
                sine = (cosine2 * sineStep) + (sine2 * cosineStep)


                cosine2 = cosine
                sine2 = sine

                lowerIndex = lowerIndex + 1
                ' The new angle fills the next slot from the front.
                Me.CosineTable()(lowerIndex) = cosine2
                Me.SineTable()(lowerIndex) = sine2

                middleIndex -= 1
                ' Its mirror fills a slot from the back, since angle N - k equals -k modulo a full
                ' turn. For N = 4 this gives cosine [1, 0, -1, 0] and sine [0, 1, 0, -1].
                Me.CosineTable()(middleIndex) = cosine
                Me.SineTable()(middleIndex) = -sine

            Loop While lowerIndex < middleIndex

        End If

        ' True even when the existing tables were reused.
        Return True

    End Function

    ''' <summary>
    ''' Copies complex data to cache.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    Protected Sub CopyToCache(ByVal reals() As Double, ByVal imaginaries() As Double)

        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")

        ' Each cache is as long as the input, and any cache sized by BuildShiftedDftTables is
        ' replaced.
        ReDim _realCache(reals.Length - 1)
        reals.CopyTo(_realCache, 0)
        ReDim _imaginaryCache(imaginaries.Length - 1)
        imaginaries.CopyTo(_imaginaryCache, 0)

    End Sub

    ''' <summary>
    ''' Copies complex data to cache.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    Protected Sub CopyToCache(ByVal reals() As Single, ByVal imaginaries() As Single)

        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")

        ReDim _realCache(reals.Length - 1)
        ' Manager.Copy widens each Single to Double over the shared index range, which is the
        ' whole input.
        Manager.Copy(reals, _realCache)
        ReDim _imaginaryCache(imaginaries.Length - 1)
        Manager.Copy(imaginaries, _imaginaryCache)

    End Sub

#End Region

End Class
