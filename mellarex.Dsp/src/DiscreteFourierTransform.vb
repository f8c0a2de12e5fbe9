''' <summary>
''' Implements a classic (slow) Discrete Fourier Transform (DFT).
''' </summary>
Public Class DiscreteFourierTransform
    Inherits Dsp.FourierTransform

#Region " CONSTRUCTION "

    ''' <summary>
    ''' Initializes a new instance of this class.
    ''' </summary>
    Public Sub New()
        ' Fixes TransformType to Dft for every instance.
        MyBase.New(Dsp.FourierTransformType.Dft)
    End Sub

#End Region

#Region " DISPOSABLE "

    ''' <summary>
    ''' Disposes of this instance.
    ''' </summary>
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)

        ' Check to see if Dispose has already been called.
        Try
            ' This flag is the class's own, separate from the base class's private one, so the
            ' base cleanup below still runs once on the first call.
            If Not Me.disposed Then
                If disposing Then

                    ' No managed code to release for this level of application.

                    ' suppress finalization of this disposed instance.
                    GC.SuppressFinalize(Me)

                End If
                Me.disposed = True
            End If
        Finally
            ' Placed in Finally so the base class always clears its tables and caches, even if the
            ' code above throws.
            MyBase.Dispose(disposing)
        End Try

    End Sub

    ''' <summary>
    ''' Gets or sets the disposed status.
    ''' </summary>
    ''' <value><c>True</c> if disposed; False otherwise.</value>
    Private disposed As Boolean

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Performs in-place forward Discrete Fourier Transform.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    ''' <remarks>Algorithm based on chapter 12, ODD-N DFT Algorithm, 
    ''' <c>Digital Signal Processing Algorithms Theory and Practice</c>
    ''' Marvin E. Frerking, Microelectronic Systems Series, Van Nostrand Reinhold 1994.
    ''' </remarks>
    Public Overrides Function Forward(ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean

        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")
        If reals.Length <> imaginaries.Length Then Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
        ' All checks come first, so no table or cache is touched when one fails.
        If reals.Length < 2 Then Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")

        ' build tables needed for the DFT.
        Me.BuildDftTables(reals.Length)

        ' length of odd n DFT in elements.
        Me.ElementCount = reals.Length

        ' copy the reals and the imaginaries to the local cache
        CopyToCache(reals, imaginaries)

        ' Results overwrite reals and imaginaries as each bin finishes, so all sums read the
        ' cached copy of the input, never the arrays being written.
        Dim i, k, kk As Integer
        Dim rs, xx As Double

        ' compute for each frequency k
        For k = 0 To Me.ElementCount - 1

            ' compute for the next term (i) with cos(0) and sin(0)
            rs = RealCache()(0)
            ' Term i = 0 has angle zero, so it enters with weight 1 and needs no table lookup.
            xx = ImaginaryCache()(0)

            ' the first index should be always 0
            kk = 0

            ' compute for each other term i
            For i = 1 To Me.ElementCount - 1

                ' get the next kk index into the Cosine and sin tables
                kk += k
                ' kk tracks i * k modulo N without a multiplication, and since k < N one
                ' subtraction is enough, e.g. N = 4 and k = 3 give kk 3, 2, 1.
                If kk >= Me.ElementCount Then kk -= Me.ElementCount

                ' compute the dot-product of the real signal and the complex exponential.
                rs += (CosineTable()(kk) * RealCache()(i)) + (SineTable()(kk) * ImaginaryCache()(i))

                ' Assume N-point odd length DFT  
                xx += (CosineTable()(kk) * ImaginaryCache()(i)) - (SineTable()(kk) * RealCache()(i))

            Next

            ' equalize DFT
            reals(k) = rs
            ' Bin k is the sum over i of (r + jx) times (cos - j sin) of 2*pi*i*k/N, with no 1/N
            ' scaling: input [1, 1, 1, 1] gives bin 0 equal to 4 and the rest 0.
            imaginaries(k) = xx

        Next k

        Return True

    End Function

    ''' <summary>
    ''' Performs in place forward Discrete Fourier Transform.
    ''' </summary>
    ''' <param name="reals">The real part.</param>
    ''' <param name="imaginaries">The imaginary part.</param>
    ''' <remarks>Algorithm based on chapter 12, ODD-N DFT Algorithm, 
    ''' <c>Digital Signal Processing Algorithms Theory and Practice</c>
    ''' Marvin E. Frerking, Microelectronic Systems Series, Van Nostrand Reinhold 1994.
    ''' </remarks>
    Public Overrides Function Forward(ByVal reals() As Single, ByVal imaginaries() As Single) As Boolean

        ' Same checks and algorithm as the Double overload; the tables and caches are Double, so
        ' the Single input is widened by CopyToCache.
        If reals Is Nothing Then Throw New ArgumentNullException("reals")
        If imaginaries Is Nothing Then Throw New ArgumentNullException("imaginaries")
        If reals.Length <> imaginaries.Length Then Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
        If reals.Length < 2 Then Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")

        ' build tables needed for the DFT.
        Me.BuildDftTables(reals.Length)

        ' length of odd n DFT in elements.
        Me.ElementCount = reals.Length

        ' copy the reals and the imaginaries to the local cache
        CopyToCache(reals, imaginaries)

        Dim i, k, kk As Integer
        ' Sums accumulate in Double even for Single input and are narrowed only when stored.
        Dim rs, xx As Double

        ' compute for each frequency k
        For k = 0 To Me.ElementCount - 1

            ' compute for the next term (i) with cos(0) and sin(0)
            rs = RealCache()(0)
            xx = ImaginaryCache()(0)

            ' the first index should be always 0
            kk = 0

            ' compute for each other term i
            For i = 1 To Me.ElementCount - 1

                ' get the next kk index into the Cosine and sin tables
                kk += k
                ' Same modulo-N index step as the Double overload.
                If kk >= Me.ElementCount Then kk -= Me.ElementCount

                ' compute the dot-product of the real signal and the complex exponential.
                rs += (CosineTable()(kk) * RealCache()(i)) + (SineTable()(kk) * ImaginaryCache()(i))

                ' Assume N-point odd length DFT  
                xx += (CosineTable()(kk) * ImaginaryCache()(i)) - (SineTable()(kk) * RealCache()(i))

            Next

            ' equalize DFT
            reals(k) = CSng(rs)
            ' Each finished Double sum is rounded to Single only here, so rounding happens once
            ' per bin rather than per term.
            imaginaries(k) = CSng(xx)

        Next

        Return True

    End Function

#End Region

End Class
