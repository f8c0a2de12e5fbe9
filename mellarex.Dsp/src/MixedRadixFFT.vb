''' <summary>
''' Performs Mixed Radix Discrete Fourier Transform by dividing the
''' data set into factors of 2, 3, 4, 5 and larger primes.
''' </summary>
Partial Public Class MixedRadixFft
    Inherits FourierTransform

    ''' <summary>
    ''' Set on the first Dispose call, so the release block runs at most once however often Dispose
    ''' is called.
    ''' </summary>
    Private disposed As Boolean
    ''' <summary>
    ''' When disposing is True, drops the references to the factor and permutation arrays. The
    ''' Finally block passes every call on to the base class, including repeat calls, even if the
    ''' release step throws.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not Me.disposed Then

                ' Managed fields are touched only on an explicit Dispose (disposing True); a
                ' finalizer-driven call skips them.
                If disposing Then

                    ' Release the managed resources
                    Me._permutationIndexes = Nothing
                    Me._factors = Nothing
                    Me._squaredPermutationIndexes = Nothing

                    ' suppress the finalizer for this object, this is very important to
                    ' achieving high performance.
                    GC.SuppressFinalize(Me)

                End If

                Me.disposed = True
            End If
        Finally

            ' Call the base class
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Calculates the factors that need to be processed for the Fourier transform.
    ''' </summary>
    ''' <param name="newElementCount">Holds the size (number of points) of the data set.</param>
    Protected Function CalculateFactors(ByVal newElementCount As Integer) As Boolean

        ' Returns False without rebuilding when the size equals the current ElementCount and the
        ' factors are built, so repeated transforms of one length reuse the factors and permutation
        ' tables built on the first call. True means everything below was recomputed.
        If Me.ElementCount = newElementCount AndAlso Me._factorsCount > 0 Then
            Return False
        End If

        ' check the data set size
        If newElementCount <= 1 Then
            ' Sizes of 0 or 1 have nothing to factor; Forward already rejects them before calling
            ' here.
            Throw New ArgumentOutOfRangeException("elementCount ", newElementCount, "Must be greater than one")
        Else
            ' Goes through the overridden setter, which also refreshes _elementCountMinusOne and
            ' _elementCountMinusTwo, the loop limits of the butterfly kernels.
            Me.ElementCount = newElementCount
        End If

        ' allocate the factor array.
        Me._factors = Signal.DC(1, 66)

        ' j is the trial radix, i the part of the size still unfactored, and n the next free slot
        ' in _factors.
        Dim j As Integer
        Dim i As Integer
        Dim n As Integer

        Dim factor As Integer

        n = 0

        'The number of points in the data set
        i = newElementCount

        '  Factor the number of points into factors of 4, 3, 2

        '  Factor 4
        j = 4
        ' Square factors come first: each 16 dividing the size yields one factor 4 at the front,
        ' and its twin is added at the mirrored end later. Example 512: two 16s divide it, leaving
        ' i = 2 and factors 4, 4.
        factor = j * j
        Do While i Mod factor = 0
            Me._factors(n) = j
            n = n + 1
            i = i \ factor
        Loop

        '  Factor 3

        j = 3
        factor = j * j
        ' Trial radices j = 3, 5, 7, 9, ... remove every j*j that divides i, recording j once per
        ' square. The loop stops when j*j exceeds what is left. Composite j such as 9 never match,
        ' because powers of 3 were already taken out as 3*3, so the odd part of i ends with no
        ' square factor.
        Do
            Do While i Mod factor = 0
                Me._factors(n) = j
                n = n + 1
                i = i \ factor
            Loop
            j = j + 2
            factor = j * j
        Loop While factor <= i
        '  Factor 2
        Dim k As Integer
        ' A remainder of 1 to 4 becomes the single middle factor, and k marks where the square
        ' factors end. A remainder of 1 is written but not counted, so its slot is overwritten
        ' below. Example 4: neither 16 nor 9 divides it, so the list is [4] with k = 0.
        If i <= 4 Then
            ' 2*2 = 4

            k = n
            Me._factors(n) = i
            If i <> 1 Then
                n = n + 1
            End If
        Else

            '  Allow one 2 factor to get an even number of factors
            '  for the subsequent transform if we are working
            '  with a power of two.

            'Factor 2*2

            j = 2
            factor = j * j
            ' After the 16s are gone, the power of two left is at most 8, so at most one 4 can
            ' come out here. It counts as a square factor, placed before k, so the 2s stay paired.
            If i Mod factor = 0 Then
                Me._factors(n) = j
                n = n + 1
                i = i \ factor
            End If

            'Factor 2

            k = n
            ' Remaining primes, one test each. ((j + 1) \ 2) * 2 + 1 maps 2 to 3 and every odd j
            ' to j + 2. One test per j suffices because no square is left. Example 30: this yields
            ' 2, 3, 5 with k = 0.
            j = 2
            Do
                If i Mod j = 0 Then
                    Me._factors(n) = j
                    n = n + 1
                    i = i \ j
                End If
                ' Advance the trial radix: 2 → 3 → 5 → 7 → 9, skipping even values after 2.
                j = ((j + 1) \ 2) * 2 + 1
            Loop While j <= i
        End If

        '
        '  Number of factors of 2 (k) must be even.
        '  We treat the case of 2^m * n_odd  here by
        '  extracting the square factors of 2^m and putting
        '  them in the second half of the factors array.
        '  For example:   512 --> 16 32 (8*4*4) (16*32 = 512).
        '  Second half of these factors are sorted in reverse order
        '  to make the following loop easier to code.

        j = k
        ' Appends the square factors in reverse after the middle ones, so the list is a palindrome
        ' around the middle. Example 12: [2, 3] becomes [2, 3, 2]. Example 512: [4, 4, 2] becomes
        ' [4, 4, 2, 4, 4].
        Do While j > 0
            j -= 1
            Me._factors(n) = Me._factors(j)
            n = n + 1
        Loop

        ' The slot just past the last factor stores k. ReDim Preserve below keeps it because the
        ' new upper bound equals the count. Example 12 ends as [2, 3, 2, 1] with _factorsCount 3
        ' and _squaredFactorsCount 1.
        Me._factors(n) = k

        Me._factorsCount = n

        ReDim Preserve Me._factors(Me._factorsCount)
        Me._squaredFactorsCount = k
        ' The largest entry, located through Manager.IndexFirstMaximum, sizes the scratch buffers
        ' in reorder and, when there are no square factors, the _permutationIndexes array.
        Me._largestFactor = Me._factors(Manager.IndexFirstMaximum(Me._factors))

        ' Order matters. createSquaredPermutations may allocate _permutationIndexes fresh, and
        ' createPermutations then grows that array with ReDim Preserve. Both read _factors,
        ' _factorsCount and _squaredFactorsCount, set above.
        Me.createSquaredPermutations()
        Me.createPermutations()

        Return True

    End Function

    ''' <summary>
    ''' Builds the mixed-radix digit-reversal table for the middle, non-square factors and marks its
    ''' cycles. reorder later follows these cycles to move data blocks into place. Returns False
    ''' without touching the table when no permutation is needed.
    ''' </summary>
    Private Function createPermutations() As Boolean
        If _factorsCount <= 0 Then
            ' These guards require CalculateFactors to have filled the factor list first.
            Throw New ArgumentOutOfRangeException("_factorCount", _factorsCount, "Must be greater than 0")
        ElseIf _factors Is Nothing Then
            Throw New ArgumentNullException("_factors ", "Must exist")
        ElseIf _factors.Length <= 1 Then
            Throw New ArgumentOutOfRangeException("_factors", _factors, "Must be longer than 1")
        End If

        '
        If 2 * _squaredFactorsCount + 1 >= _factorsCount Then
            '
            '  No permutations necessary:  the factors are sorted small to large.
            '
            Return False
        End If

        Dim maxPermutationIndex As Integer
        Dim permutationIndex1 As Integer
        Dim permutationIndex2 As Integer
        Dim i As Integer

        Dim maxs As Integer

        Dim n As Integer

        Dim k As Integer

        '  Create permuted index

        Dim iFctr As Integer() = New Integer(_factors.Length - 1) {}
        ' Works on a copy so the factor list itself is not overwritten by the partial products.
        _factors.CopyTo(iFctr, 0)

        ' iFctr(n) becomes the product of the middle factors from n onward, ending with a 1 after
        ' them. Example 30 (factors 2, 3, 5, k = 0): iFctr = [30, 15, 5, 1].
        n = _factorsCount - _squaredFactorsCount - 1
        iFctr(n + 1) = 1
        Do
            iFctr(n) = _factors(n) * iFctr(n + 1)
            n -= 1
        Loop While n <> _squaredFactorsCount - 1

        ' The product of all middle factors is the number of positions the permutation covers.
        maxPermutationIndex = iFctr(_squaredFactorsCount)
        If _permutationIndexes Is Nothing Then
            ReDim _permutationIndexes(maxPermutationIndex + 1)
        Else

            ' The array only grows; one already large enough from an earlier size is reused as it
            ' is.
            If _permutationIndexes.GetUpperBound(0) <= maxPermutationIndex Then
                ReDim Preserve _permutationIndexes(maxPermutationIndex + 1)
            End If
        End If
        maxs = maxPermutationIndex - 1

        ' Each step adds the largest partial product, carrying into smaller ones when the sum
        ' reaches the current limit, which counts in reversed mixed-radix digits. Example 30:
        ' adding 15 wraps at 30 into steps of 5, and those wrap at 15 into steps of 1. Entries for
        ' i = 1 to 6 are 15, 5, 20, 10, 25, 1.
        permutationIndex1 = _squaredFactorsCount + 2
        permutationIndex2 = iFctr(permutationIndex1 - 1)

        k = 0
        For i = 1 To maxs
            k = k + permutationIndex2
            Do While k >= maxPermutationIndex
                k = k - maxPermutationIndex
                maxPermutationIndex = permutationIndex2
                permutationIndex2 = iFctr(permutationIndex1)
                permutationIndex1 = permutationIndex1 + 1
                k = k + permutationIndex2
            Loop
            _permutationIndexes(i - 1) = k
            ' Resets the carry state so every i starts again from the largest partial product.
            maxPermutationIndex = iFctr(_squaredFactorsCount)
            permutationIndex1 = _squaredFactorsCount + 2
            permutationIndex2 = iFctr(permutationIndex1 - 1)
        Next

        '  Mark the permutation cycles
        n = 0
        Do
            Do
                permutationIndex2 = _permutationIndexes(n)
                n = n + 1
            Loop While permutationIndex2 < 0
            If permutationIndex2 <> n Then
                Do While permutationIndex2 <> n
                    permutationIndex1 = permutationIndex2
                    permutationIndex2 = _permutationIndexes(permutationIndex1 - 1)
                    _permutationIndexes(permutationIndex1 - 1) = -permutationIndex2
                Loop
                _permutationCyclesLongerThanOne = permutationIndex2
            Else
                _permutationIndexes(n - 1) = -n
            End If
        Loop While n <> maxs

        Return True

    End Function

    ''' <summary>
    ''' Builds the table reorderSquaredFactors uses to undo the square part. Front entries divide
    ''' the size by the leading factors in turn, and back entries multiply up from 1 by the same
    ''' factors until they meet. The meeting value becomes _squaredPermutationIndex, the block
    ''' length used by reorder. Example 512 ([4, 4, 2, 4, 4]): the table is [512, 128, 32, 16, 4, 1]
    ''' and the block length is 16.
    ''' </summary>
    Private Function createSquaredPermutations() As Boolean

        If Me._largestFactor <= 0 Then
            Throw New ArgumentOutOfRangeException("_largestFactor", Me._largestFactor, "Must be greater than 0")
        ElseIf _factorsCount <= 0 Then
            Throw New ArgumentOutOfRangeException("_factorCount", _factorsCount, "Must be greater than 0")
        ElseIf _factors Is Nothing Then
            Throw New ArgumentNullException("_factors ", "Must exist")
        ElseIf _factors.Length <= 1 Then
            Throw New ArgumentOutOfRangeException("_factors", _factors, "Must be longer than 1")

        End If

        ' With no square factors, no table is built. _permutationIndexes is sized here with
        ' ElementCount in slot 0 and is grown later by createPermutations. A block length of 1
        ' makes reorder move single points.
        If Me._squaredFactorsCount = 0 Then
            ReDim Me._permutationIndexes(Me._largestFactor)
            Me._permutationIndexes(0) = ElementCount
            Me._squaredPermutationIndex = 1
        Else
            ' i starts at 2k + 1, just past the mirrored squares, and drops to 2k when there is no
            ' middle factor. Example 12: k = 1 and count 3 give i = 3, the table [12, 6, 2, 1] and
            ' block length 2.
            Dim i As Integer = Me._squaredFactorsCount + Me._squaredFactorsCount + 1
            If Me._factorsCount < i Then
                i -= 1
            End If
            ReDim Me._squaredPermutationIndexes(i + 10)
            Dim k As Integer = 1
            Me._squaredPermutationIndexes(0) = ElementCount
            Me._squaredPermutationIndexes(i) = 1
            Dim igr3 As Integer
            Dim igr4 As Integer
            Do
                igr3 = i - 1
                igr4 = k - 1
                ' The division is exact because each leading factor divides the running quotient;
                ' CType only turns the Double result back into an Integer.
                Me._squaredPermutationIndexes(k) = CType(Me._squaredPermutationIndexes(igr4) / Me._factors(igr4), Integer)
                Me._squaredPermutationIndexes(igr3) = Me._squaredPermutationIndexes(i) * Me._factors(igr4)
                k += 1
                i = igr3
            Loop While k < i
            Me._squaredPermutationIndex = Me._squaredPermutationIndexes(i)
        End If
        Return True

    End Function

    ''' <summary>
    ''' Overridden so the cached bounds _elementCountMinusOne and _elementCountMinusTwo always
    ''' follow the size. Every write of ElementCount in this class goes through this setter.
    ''' </summary>
    Protected Overloads Overrides Property ElementCount() As Integer
        Get
            Return MyBase.ElementCount
        End Get
        Set(ByVal value As Integer)
            MyBase.ElementCount = value
            Me._elementCountMinusOne = MyBase.ElementCount - 1
            Me._elementCountMinusTwo = MyBase.ElementCount - 2
        End Set
    End Property
    ''' <summary>
    ''' N − 1 and N − 2: the loop limits used by fft2, fft3, fft5 and dft to detect that a pass over
    ''' the array has ended.
    ''' </summary>
    Private _elementCountMinusOne As Integer
    Private _elementCountMinusTwo As Integer

    ''' <summary>
    ''' Constants for the radix-3 and radix-5 butterflies. _sine120 is negative, so fft3 rotates in
    ''' the negative direction. cosine144 is built from the 72 values by cos² − sin². sine144 holds
    ''' only cos·sin here; the constructor doubles it to finish the double-angle formula.
    ''' </summary>
    Private _cosine120 As Double = -0.5
    Private _sine120 As Double = (-System.Math.Sqrt(0.75))
    Private cosine72 As Double = System.Math.Cos(-1.2566370614359172)
    Private sine72 As Double = System.Math.Sin(-1.2566370614359172)
    Private cosine144 As Double = (cosine72 * cosine72) - (sine72 * sine72)
    Private sine144 As Double = (cosine72 * sine72)

    ''' <summary>
    ''' _factors holds the radices in stage order followed by the square count. _permutationIndexes
    ''' holds the marked cycles, and _permutationCyclesLongerThanOne says where reorder starts.
    ''' </summary>
    Private _factors As Integer()
    Private _factorsCount As Integer
    Private _largestFactor As Integer
    Private _permutationIndexes As Integer()
    Private _permutationCyclesLongerThanOne As Integer

    ''' <summary>
    ''' Set by updateRotationFactors for the current stage and read by fft2, fft4 and applyRotation.
    ''' _delta is the full step angle −2π / span.
    ''' </summary>
    Private _cosineDelta As Double
    Private _delta As Double
    Private _sineDelta As Double

    ''' <summary>
    ''' _squaredFactorsCount is k. _squaredPermutationIndexes is the square-reordering table, and
    ''' _squaredPermutationIndex the block length that reorder moves.
    ''' </summary>
    Private _squaredFactorsCount As Integer
    Private _squaredPermutationIndex As Integer
    Private _squaredPermutationIndexes As Integer()

    ''' <summary>
    ''' State of the single-precision path, which mirrors the double-precision fields under separate
    ''' names. gfCd holds 1 minus the cosine of the step rather than the cosine itself. glIndx1 and
    ''' glIndx2 play the roles of _permutationCyclesLongerThanOne and _squaredPermutationIndex.
    ''' </summary>
    Private gfPiover4 As Double = (System.Math.PI / 4)
    Private gfPiOverN As Double
    Private gf2PiOverN As Double
    Private gfCd As Double
    Private gfSd As Double
    Private gfCos120 As Double = (-0.5)
    Private gfSin120 As Double = (-System.Math.Sqrt(0.75))
    Private gfCos72 As Double = System.Math.Cos(-1.2566370614359172)
    Private gfSin72 As Double = System.Math.Sin(-1.2566370614359172)
    Private glFactors As Integer()
    Private glMaxFactor As Integer
    Private glNumFactors As Integer
    Private glNumSqrdFactors As Integer
    Private glPrmtSqrdIndx As Integer()
    Private glPrmtIndx As Integer()
    Private glIndx1 As Integer
    Private glIndx2 As Integer
    Private glSize As Integer
    Private glSizem1 As Integer
    Private glSizem2 As Integer
    ''' <summary>
    ''' During lFFTsng these refer to the caller's arrays, so the single-precision kernels transform
    ''' the caller's data in place.
    ''' </summary>
    Private grRe As Single()
    Private grIm As Single()
    Private gfCosine As Double()
    Private gfSine As Double()
    Private gfReTmp As Double()
    Private gfImTmp As Double()

    ''' <summary>
    ''' Creates and instance of the Mixed Radix Fast Fourier Transform class
    ''' </summary>
    Public Sub New()

        ' Tags the instance with the MixedRadix transform type through the base constructor.
        MyBase.New(FourierTransformType.MixedRadix)
        ' Doubling completes sine144 = 2·sin·cos, the double angle of the 72 values.
        Me.sine144 += Me.sine144
        ' One-element placeholders instead of Nothing, so calls such as GetUpperBound in
        ' mlSetPermutation work before the first real allocation.
        Me.glPrmtSqrdIndx = New Integer(0) {}
        Me.glPrmtIndx = New Integer(0) {}
        Me.glFactors = New Integer(0) {}
        Me.gfReTmp = New Double(0) {}
        Me.gfImTmp = New Double(0) {}
        Me.gfCosine = New Double(0) {}
        Me.gfSine = New Double(0) {}
        Me.grRe = New Single(0) {}
        Me.grIm = New Single(0) {}

    End Sub

    ''' <summary>
    ''' Sets the rotation step for a stage whose span before division is length. The cosine is
    ''' formed as 1 − 2·sin²(π / length), which keeps precision when the angle is tiny. A
    ''' nonpositive length returns False and leaves the old values. Example length 12: _delta = −π/6
    ''' and _cosineDelta = cos(π/6).
    ''' </summary>
    Private Function updateRotationFactors(ByVal length As Integer) As Boolean
        If length <= 0 Then
            Return False
        End If
        Dim halfDelta As Double = -System.Math.PI / Convert.ToDouble(length)
        Me._delta = halfDelta + halfDelta
        Dim sineHalfDelta As Double = System.Math.Sin(halfDelta)
        Dim sineHalfDeltaSquared As Double = sineHalfDelta * sineHalfDelta
        Me._cosineDelta = 1.0 - (sineHalfDeltaSquared + sineHalfDeltaSquared)
        Me._sineDelta = System.Math.Sin(Me._delta)
        Return True

    End Function

    ''' <summary>
    ''' Performs the forward Mixed Radix FFT transform on the spectra.
    ''' </summary>
    ''' <param name="reals">Holds the real parts of the time or frequency spectra</param>
    ''' <param name="imaginaries">Holds the imaginary parts of the time or frequency spectra</param>
    Public Overrides Function Forward(ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        ' The two arrays must be the same length and at least 2 long; the transform then runs in
        ' place on both.
        If reals Is Nothing Then
            Throw New ArgumentNullException("reals")
        ElseIf imaginaries Is Nothing Then
            Throw New ArgumentNullException("imaginaries")
        ElseIf reals.Length <> imaginaries.Length Then
            Throw New ArgumentOutOfRangeException("reals", reals, "The arrays of real and imaginary values must have the same size")
        ElseIf reals.Length < 2 Then
            Throw New ArgumentOutOfRangeException("reals", "Array must be longer  than 1")
        End If
        ' Factoring and table building happen only when the length differs from the previous call.
        CalculateFactors(reals.Length)
        Dim factorIndex As Integer
        Dim factor As Integer
        Dim span As Integer
        Dim previousSpan As Integer
        ' Each stage divides span by its factor and combines points span apart. Example 12 with
        ' factors [2, 3, 2]: fft2 runs with span 6, fft3 with span 2 followed by applyRotation,
        ' and fft2 with span 1. Then reorderSquaredFactors runs and reorder does not.
        span = ElementCount
        For factorIndex = 0 To Me._factorsCount - 1
            ' Must run before the kernel, because fft2, fft4 and applyRotation read the step for
            ' this stage's span before division, previousSpan.
            updateRotationFactors(span)
            factor = Me._factors(factorIndex)       '  factor for this iteration
            previousSpan = span
            span = span \ factor
            ' The 2- and 4-point kernels apply their own rotation factors. The other cases call
            ' applyRotation afterwards, except for the last factor.
            Select Case factor
                Case 2 '  2-point DFT
                    fft2(span, reals, imaginaries)
                Case 3 '  3-point DFT
                    fft3(span, reals, imaginaries)
                    If factorIndex < (Me._factorsCount - 1) Then
                        applyRotation(span, previousSpan, reals, imaginaries)
                    End If
                Case 4 '  4-point DFT
                    fft4(span, reals, imaginaries)
                Case 5 '  5-point DFT
                    fft5(span, reals, imaginaries)
                    If factorIndex < (Me._factorsCount - 1) Then
                        applyRotation(span, previousSpan, reals, imaginaries)
                    End If
                Case Else '  DFT for factors greater than 5
                    ' Factors above 5 go to the general dft, which reads the shifted tables
                    ' prepared for this factor.
                    BuildShiftedDftTables(factor)
                    dft(factor, span, previousSpan, reals, imaginaries)
                    If factorIndex < (Me._factorsCount - 1) Then
                        applyRotation(span, previousSpan, reals, imaginaries)
                    End If
            End Select
        Next 'factorIndex

        '
        '   Finally, unscramble the points
        '
        If Me._squaredFactorsCount <> 0 Then
            ' The square part is unscrambled first. The middle permutation follows only when two
            ' or more middle factors exist, the same test createPermutations used to decide
            ' whether it built a table.
            reorderSquaredFactors(reals, imaginaries)
        End If

        If 2 * Me._squaredFactorsCount + 1 < Me._factorsCount Then
            reorder(reals, imaginaries)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Multiplies the outputs of a 3-, 5- or general-factor stage by their rotation factors, in
    ''' place. Rotations are generated by recurrences from _cosineDelta and _sineDelta instead of
    ''' calling Cos and Sin for every point. index is a 1-based position decremented before each
    ''' access.
    ''' </summary>
    Private Function applyRotation(ByVal span As Integer, ByVal previousSpan As Integer, _
        ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean

        Dim previousCosineSuccessive As Double
        Dim cosineSuccessive As Double
        Dim y As Double
        Dim index As Integer = 2
        cosineSuccessive = Me._cosineDelta
        Dim spanLimit As Integer
        Dim x As Double
        Dim product As Double
        Dim sineSuccessive As Double = Me._sineDelta
        Dim sumPreviousSinesSquared As Double
        Dim cosineOverTwo As Double
        spanLimit = span
        Do
            Do
                previousCosineSuccessive = cosineSuccessive
                sumPreviousSinesSquared = sineSuccessive
                index = index + span
                Do
                    Do
                        index = index - 1
                        x = reals(index)
                        y = imaginaries(index)
                        ' Complex multiply of (x + iy) by (cosineSuccessive +
                        ' i·sumPreviousSinesSquared).
                        reals(index) = cosineSuccessive * x - sumPreviousSinesSquared * y
                        imaginaries(index) = sumPreviousSinesSquared * x + cosineSuccessive * y
                        index = index + (1 + previousSpan)
                    Loop While index <= ElementCount
                    ' Steps the rotation to the next output of the same offset by angle addition
                    ' with the offset's starting pair.
                    product = sineSuccessive * sumPreviousSinesSquared
                    sumPreviousSinesSquared = sineSuccessive * cosineSuccessive + previousCosineSuccessive * sumPreviousSinesSquared
                    cosineSuccessive = previousCosineSuccessive * cosineSuccessive - product
                    index = index + (span - ElementCount)
                Loop While index <= previousSpan
                index = index - (previousSpan - 1)
                ' Advances the starting rotation for the next offset by a recurrence on
                ' _cosineDelta and _sineDelta.
                cosineSuccessive = Me._cosineDelta * previousCosineSuccessive - Me._sineDelta * sineSuccessive
                sineSuccessive = Me._sineDelta * previousCosineSuccessive + Me._cosineDelta * sineSuccessive
                ' 0.5/r² + 0.5 is a first-order estimate of 1/r for r near 1, so the
                ' multiplication pulls the pair back to unit length and stops rounding drift from
                ' growing. Example: r² = 1.002 gives 0.999002, against an exact 1/r of 0.999001.
                cosineOverTwo = 0.5 / (cosineSuccessive * cosineSuccessive + sineSuccessive * sineSuccessive) + 0.5
                sineSuccessive *= cosineOverTwo
                cosineSuccessive *= cosineOverTwo
            Loop While index <= spanLimit
            ' Otherwise the rotation restarts either from an exact Cos and Sin of (index −
            ' 1)·_delta, or from the base step once index has passed span.
            If index < span Then
                sineSuccessive = (index - 1) * Me._delta
                cosineSuccessive = System.Math.Cos(sineSuccessive)
                sineSuccessive = System.Math.Sin(sineSuccessive)
            Else
                index = index - (span - 2)
                cosineSuccessive = Me._cosineDelta
                sineSuccessive = Me._sineDelta
            End If
            spanLimit = span
        Loop While index <= 2

        Return True

    End Function

    ''' <summary>
    ''' General odd-factor DFT. Each group of factor points spaced span apart is folded into pairs,
    ''' input j with input factor − j. Their sums go to the odd cache slots and their differences to
    ''' the even ones. Output 0 is the plain total. Outputs j and factor − j are then produced
    ''' together from the same cache by combining CosineTable and SineTable terms.
    ''' </summary>
    Private Function dft(ByVal factor As Integer, ByVal span As Integer, _
        ByVal previousSpan As Integer, ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        Dim real0 As Double
        Dim imag0 As Double
        Dim sumimag As Double
        Dim varsq As Double
        Dim di As Double
        Dim si As Double
        Dim dr As Double
        Dim sr As Double
        Dim sgni As Double
        Dim sgnr As Double
        Dim ind1 As Integer
        Dim ind0 As Integer
        Dim index As Integer = 0
        Dim indexTheta2k2 As Integer
        Dim limTheta As Integer
        Dim cacheIndex As Integer
        Do
            Do
                indexTheta2k2 = index
                ind0 = index + previousSpan
                real0 = reals(index)
                imag0 = imaginaries(index)
                sgnr = real0
                sgni = imag0
                ind1 = 0
                indexTheta2k2 += span
                ' Walks inward from both ends of the group until the two pointers meet. For factor
                ' 7 this gives three pairs, filling cache slots 1 to 6.
                Do
                    ind0 -= span
                    dr = reals(indexTheta2k2)
                    sr = reals(ind0)
                    di = imaginaries(indexTheta2k2)
                    si = imaginaries(ind0)
                    ind1 += 1
                    RealCache()(ind1) = dr + sr
                    ImaginaryCache()(ind1) = di + si
                    sgnr += RealCache()(ind1)
                    sgni += ImaginaryCache()(ind1)
                    ind1 += 1
                    RealCache()(ind1) = dr - sr
                    ImaginaryCache()(ind1) = di - si
                    indexTheta2k2 += span
                Loop While indexTheta2k2 < ind0

                reals(index) = sgnr
                imaginaries(index) = sgni
                indexTheta2k2 = index
                ind0 = index + previousSpan
                ind1 = 1
                ' For factor 7, ind1 takes 1, 2 and 3, and each pass writes one upper and one
                ' lower output, so all seven outputs exist with output 0.
                Do
                    indexTheta2k2 += span
                    ind0 -= span
                    limTheta = ind1
                    sgnr = real0
                    sgni = imag0
                    varsq = 0.0
                    sumimag = 0.0
                    cacheIndex = 0
                    Do
                        cacheIndex += 1
                        limTheta -= 1
                        sgnr += RealCache()(cacheIndex) * CosineTable()(limTheta)
                        sgni += ImaginaryCache()(cacheIndex) * CosineTable()(limTheta)

                        cacheIndex += 1
                        varsq += RealCache()(cacheIndex) * SineTable()(limTheta)
                        sumimag += ImaginaryCache()(cacheIndex) * SineTable()(limTheta)
                        ' limTheta steps by ind1 and wraps at factor, so the table position tracks
                        ' the output number times the pair number modulo factor.
                        limTheta += 1 + ind1
                        If limTheta > factor Then limTheta -= factor
                    Loop While cacheIndex < (factor - 1)

                    cacheIndex = factor - ind1
                    ' The upper output takes the cosine part minus the imaginary sine part and the
                    ' lower one adds it; the two outputs of a pair differ only in the sign of the
                    ' sine terms.
                    reals(indexTheta2k2) = sgnr - sumimag
                    imaginaries(indexTheta2k2) = sgni + varsq
                    reals(ind0) = sgnr + sumimag
                    imaginaries(ind0) = sgni - varsq
                    ind1 += 1
                Loop While ind1 < cacheIndex

                ' Moves to the next group; once past the end, index drops back by N − 1 to the
                ' next offset within span.
                index = index + previousSpan
            Loop While index < _elementCountMinusOne

            index -= _elementCountMinusOne
        Loop While index < span

        Return True

    End Function

    ''' <summary>
    ''' Radix-2 stage. The first loop handles offset 0, whose rotation is 1, so each point and the
    ''' one span later become their sum and difference. If more offsets remain, the second phase
    ''' also rotates the difference. It pairs an offset with its mirror span + 2 − k1, and negating
    ''' the cosine reuses the same rotation because cos(π − θ) = −cos θ while the sine stays the
    ''' same.
    ''' </summary>
    Private Function fft2(ByVal span As Integer, ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        Dim imDiff As Double
        Dim im1 As Double
        Dim im0 As Double
        Dim span2 As Integer
        Dim halfSpan2 As Integer
        Dim index As Integer
        ' index is a 1-based position, decremented just before each access.
        index = 1

        span2 = span + 2
        Dim k1 As Integer
        Dim reDiff As Double
        Dim re1 As Double
        Dim re0 As Double
        Dim sumRe As Double
        Dim sumIm As Double
        Dim rotationScale As Double
        Dim angle As Double

        Do
            Do
                k1 = index + span
                k1 -= 1
                index -= 1
                re0 = reals(k1)
                im0 = imaginaries(k1)
                re1 = reals(index)
                im1 = imaginaries(index)
                reals(k1) = (re1 - re0)
                imaginaries(k1) = (im1 - im0)
                reals(index) = (re1 + re0)
                imaginaries(index) = (im1 + im0)
                k1 += 1
                index = k1 + span
            Loop While index <= _elementCountMinusOne

            ' After a full sweep, index falls back by N − 1 to the next offset; the loop ends once
            ' every offset-0 pair is done.
            index = index - _elementCountMinusOne
        Loop While index <= 1
        '
        '      Multiply by rotation factor (except for factors of 2 and 4).
        '
        If index <= span Then
            ' Starts the rotation at one step, cos and sin of _delta.
            sumRe = Me._cosineDelta
            sumIm = Me._sineDelta
            halfSpan2 = span2 \ 2
            Do
                Do
                    Do
                        Do
                            k1 = index + span
                            k1 -= 1
                            index -= 1
                            re0 = reals(k1)
                            im0 = imaginaries(k1)
                            re1 = reals(index)
                            im1 = imaginaries(index)
                            reDiff = re1 - re0
                            imDiff = im1 - im0
                            reals(index) = re1 + re0
                            imaginaries(index) = im1 + im0
                            reals(k1) = sumRe * reDiff - sumIm * imDiff
                            imaginaries(k1) = sumIm * reDiff + sumRe * imDiff
                            k1 += 1
                            index = k1 + span
                        Loop While index < ElementCount

                        ' k1 is the offset reached; the mirror offset span2 − k1 is handled next
                        ' with the negated cosine.
                        k1 = index - ElementCount
                        sumRe = -sumRe
                        index = span2 - k1
                    Loop While index > k1

                    index += 1
                    ' Advances the rotation by one step and renormalizes as in applyRotation, so
                    ' drift stays bounded across offsets.
                    reDiff = (Me._cosineDelta * sumRe) - (Me._sineDelta * sumIm)
                    imDiff = (Me._sineDelta * sumRe) + (Me._cosineDelta * sumIm)
                    rotationScale = 0.5 / (reDiff * reDiff + imDiff * imDiff) + 0.5
                    sumRe = reDiff * rotationScale
                    sumIm = imDiff * rotationScale
                Loop While index <= halfSpan2

                ' Either restarts from an exact Cos and Sin for the current index, or widens span2
                ' by 2 and resets to the base step for the next band of offsets.
                If index < k1 Then
                    angle = (index - 1) * Me._delta
                    sumRe = System.Math.Cos(angle)
                    sumIm = System.Math.Sin(angle)
                Else
                    span2 = span2 + 2
                    index = CInt((span2 - span) / 2 + 1)
                    sumRe = Me._cosineDelta
                    sumIm = Me._sineDelta
                End If
                halfSpan2 = span2 \ 2
            Loop While index <= 2
        End If

        Return True
    End Function

    ''' <summary>
    ''' Radix-3 butterfly on the points index, index + span and index + 2·span. Output 0 is the sum.
    ''' Outputs 1 and 2 share the real part a − (b + c)/2 and differ in the sign of sin120·(b − c)
    ''' turned by a quarter turn. No rotation is applied here; Forward calls applyRotation
    ''' afterwards. Example span 2, N 12: groups start at 0, 6, 1 and 7.
    ''' </summary>
    Private Function fft3(ByVal span As Integer, ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        Dim im1 As Double
        Dim im0 As Double
        Dim limf As Integer
        Dim index As Integer
        Dim index0 As Integer
        Dim re1 As Double
        Dim re0 As Double
        index = 0

        Do
            Do
                index0 = index + span
                limf = index0 + span
                re0 = reals(index)
                im0 = imaginaries(index)
                re1 = reals(index0) + reals(limf)
                im1 = imaginaries(index0) + imaginaries(limf)
                reals(index) = re0 + re1
                imaginaries(index) = im0 + im1
                ' re0 and im0 now hold a + cos120·(b + c), the shared part of outputs 1 and 2.
                re0 += Me._cosine120 * re1
                im0 += Me._cosine120 * im1
                re1 = (reals(index0) - reals(limf)) * Me._sine120
                im1 = (imaginaries(index0) - imaginaries(limf)) * Me._sine120
                reals(index0) = re0 - im1
                imaginaries(index0) = im0 + re1
                reals(limf) = re0 + im1
                imaginaries(limf) = im0 - re1
                index = limf + span
            Loop While index < _elementCountMinusTwo

            ' Past the end of the array, index drops by N − 1 to the next offset within span.
            index = index - _elementCountMinusOne
        Loop While index < span

        Return True

    End Function

    ''' <summary>
    ''' Radix-4 butterfly that also applies the rotations W, W² and W³ to outputs 1, 2 and 3. W
    ''' advances once per offset by recurrence, and W² and W³ come from multiplying W by itself. At
    ''' offset 0 varpi is still 0, so the multiplications are skipped.
    ''' </summary>
    Private Function fft4(ByVal span As Integer, ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        Dim varpr As Double
        Dim varpr2 As Double
        Dim varpr3 As Double
        Dim imag1 As Double
        Dim imagSum13 As Double
        Dim imag0 As Double
        Dim imagSum02 As Double
        Dim imag3 As Double
        Dim imagDiff13 As Double
        Dim imag2 As Double
        Dim imagDiff02 As Double
        Dim ind1 As Integer
        Dim index As Integer = 0
        varpr = 1.0
        Dim ind0 As Integer
        Dim ind2 As Integer
        Dim real1 As Double
        Dim realSum13 As Double
        Dim real0 As Double
        Dim realSum02 As Double
        Dim real3 As Double
        Dim realDiff13 As Double
        Dim real2 As Double
        Dim realDiff02 As Double
        Dim varpi As Double = 0.0
        Dim varpi2 As Double
        Dim varpi3 As Double

        Do
            Do
                '
                '   initialize indices for the start of each factor.
                '
                ind1 = index + span
                ' ind0 is the fourth point of the group, at index + 3·span.
                ind2 = ind1 + span
                ind0 = ind2 + span
                real0 = reals(index)
                real2 = reals(ind2)
                real1 = reals(ind1)
                real3 = reals(ind0)
                imag0 = imaginaries(index)
                imag2 = imaginaries(ind2)
                imag1 = imaginaries(ind1)
                imag3 = imaginaries(ind0)
                realSum02 = real0 + real2
                realDiff02 = real0 - real2
                realSum13 = real1 + real3
                realDiff13 = real1 - real3
                reals(index) = realSum02 + realSum13
                realSum13 = realSum02 - realSum13
                imagSum02 = imag0 + imag2
                imagDiff02 = imag0 - imag2
                imagSum13 = imag1 + imag3
                imagDiff13 = imag1 - imag3
                imaginaries(index) = imagSum02 + imagSum13
                imagSum13 = imagSum02 - imagSum13
                ' Quarter-turn terms of the radix-4 butterfly, (a − c) combined with i·(b − d) in
                ' both signs; they become outputs 1 and 3.
                realSum02 = realDiff02 + imagDiff13
                realDiff02 -= imagDiff13
                imagSum02 = imagDiff02 - realDiff13
                imagDiff02 += realDiff13
                If varpi = 0.0 Then
                    reals(ind1) = realSum02
                    imaginaries(ind1) = imagSum02
                    reals(ind2) = realSum13
                    imaginaries(ind2) = imagSum13
                    reals(ind0) = realDiff02
                    imaginaries(ind0) = imagDiff02
                Else
                    reals(ind1) = realSum02 * varpr - imagSum02 * varpi
                    imaginaries(ind1) = realSum02 * varpi + imagSum02 * varpr
                    reals(ind2) = realSum13 * varpr2 - imagSum13 * varpi2
                    imaginaries(ind2) = realSum13 * varpi2 + imagSum13 * varpr2
                    reals(ind0) = realDiff02 * varpr3 - imagDiff02 * varpi3
                    imaginaries(ind0) = realDiff02 * varpi3 + imagDiff02 * varpr3
                End If
                index = ind0 + span
            Loop While index < ElementCount

            ' All groups at this offset are done; index moves to the next offset, and the rotation
            ' pairs are advanced for it.
            index -= _elementCountMinusOne
            '
            ' Collection of the products of the twiddle factors
            '
            varpr2 = Me._cosineDelta * varpr - Me._sineDelta * varpi
            varpi = Me._sineDelta * varpr + Me._cosineDelta * varpi
            varpr = varpr2
            ' W² = (pr² − pi²) + i·2·pr·pi by squaring W; W³ follows as W²·W.
            varpr2 = varpr * varpr - varpi * varpi
            varpi2 = varpr * varpi
            varpi2 += varpi2
            varpr3 = varpr2 * varpr - varpi2 * varpi
            varpi3 = varpr2 * varpi + varpi2 * varpr
        Loop While index < span

        Return True
    End Function

    ''' <summary>
    ''' Radix-5 butterfly. Inputs 1/4 and 2/3 are paired into sums and differences. Output 0 is the
    ''' total. Outputs 1 and 4 combine cosine72 with the 1/4 pair and cosine144 with the 2/3 pair,
    ''' then split by the sign of the sine terms. No rotation is applied here; Forward calls
    ''' applyRotation afterwards.
    ''' </summary>
    Private Function fft5(ByVal span As Integer, ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        Dim imagRotation As Double
        Dim imag1 As Double
        Dim imagSum14 As Double
        Dim imag0 As Double
        Dim imag2 As Double
        Dim imagSum23 As Double
        Dim imagPart As Double
        Dim imag3 As Double
        Dim imagDiff23 As Double
        Dim imag4 As Double
        Dim imagDiff14 As Double
        Dim index1 As Integer
        Dim index As Integer = 0
        Dim index2 As Integer
        Dim index3 As Integer
        Dim index4 As Integer
        Dim realRotation As Double
        Dim real1 As Double
        Dim realSum14 As Double
        Dim real0 As Double
        Dim real2 As Double
        Dim realSum23 As Double
        Dim realPart As Double
        Dim real3 As Double
        Dim realDiff23 As Double
        Dim real4 As Double
        Dim realDiff14 As Double

        Do
            Do
                index1 = index + span
                index2 = index1 + span
                index3 = index2 + span
                index4 = index3 + span
                real1 = reals(index1)
                real2 = reals(index2)
                real3 = reals(index3)
                real4 = reals(index4)
                real0 = reals(index)
                imag1 = imaginaries(index1)
                imag2 = imaginaries(index2)
                imag3 = imaginaries(index3)
                imag4 = imaginaries(index4)
                imag0 = imaginaries(index)
                realSum14 = real1 + real4
                realDiff14 = real1 - real4
                imagSum14 = imag1 + imag4
                imagDiff14 = imag1 - imag4
                realSum23 = real2 + real3
                realDiff23 = real2 - real3
                imagSum23 = imag2 + imag3
                imagDiff23 = imag2 - imag3
                reals(index) = real0 + realSum14 + realSum23
                imaginaries(index) = imag0 + imagSum14 + imagSum23
                realPart = realSum14 * cosine72 + realSum23 * cosine144 + real0
                imagPart = imagSum14 * cosine72 + imagSum23 * cosine144 + imag0
                realRotation = realDiff14 * sine72 + realDiff23 * sine144
                imagRotation = imagDiff14 * sine72 + imagDiff23 * sine144
                reals(index1) = realPart - imagRotation
                reals(index4) = realPart + imagRotation
                imaginaries(index1) = imagPart + realRotation
                imaginaries(index4) = imagPart - realRotation
                ' For outputs 2 and 3, cosine72 and cosine144 swap roles and sine72 enters with a
                ' minus sign, since twice 144 degrees lands on the mirror of 72.
                realPart = realSum14 * cosine144 + realSum23 * cosine72 + real0
                imagPart = imagSum14 * cosine144 + imagSum23 * cosine72 + imag0
                realRotation = realDiff14 * sine144 - realDiff23 * sine72
                imagRotation = imagDiff14 * sine144 - imagDiff23 * sine72
                reals(index2) = realPart - imagRotation
                reals(index3) = realPart + imagRotation
                imaginaries(index2) = imagPart + realRotation
                imaginaries(index3) = imagPart - realRotation
                index = index4 + span
            Loop While index < _elementCountMinusTwo

            ' Past the end, index drops by N − 1 to the next offset within span.
            index = index - _elementCountMinusOne
        Loop While index < span

        Return True

    End Function

    ''' <summary>
    ''' Applies the middle-factor permutation. Data moves in blocks of _squaredPermutationIndex
    ''' points, split into chunks of at most _largestFactor so the scratch arrays reali and imagi
    ''' suffice. For each cycle, the chunk at the leader is saved, each chunk along the negated
    ''' links shifts into its predecessor, and the saved chunk closes the cycle. The outer loop
    ''' repeats this per run of jkk points, from the end toward the start.
    ''' </summary>
    Private Function reorder(ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        Dim imagi() As Double
        Dim i As Integer
        Dim ii As Integer
        Dim count As Integer
        Dim j As Integer
        Dim l As Integer
        Dim recJ As Integer
        Dim jkk As Integer
        Dim jj As Integer
        Dim jodd As Integer
        Dim reali(_largestFactor - 1) As Double

        ReDim imagi(_largestFactor - 1)
        If Me._squaredFactorsCount > 0 Then
            ' jkk is the length of one run: the square-table entry at index k, or the whole array
            ' when there are no square factors.
            jkk = Me._squaredPermutationIndexes(Me._squaredFactorsCount)
        Else
            jkk = ElementCount
        End If

        ' Starts just past the last cycle leader. l is the start of the last run, and each outer
        ' pass moves l back by jkk until it goes negative.
        i = _permutationCyclesLongerThanOne + 1
        l = _elementCountMinusOne - jkk + 1

        Do While l >= 0
            Do

                ' Skips negative entries to reach the next cycle leader, the only entries the
                ' marking left positive.
                Do
                    i -= 1
                Loop While Me._permutationIndexes(i - 1) < 0

                j = Me._squaredPermutationIndex
                Do
                    count = j
                    ' A block longer than _largestFactor is handled in chunks, from its top end
                    ' down, so the scratch arrays never overflow.
                    If j > Me._largestFactor Then
                        count = Me._largestFactor
                    End If
                    j = j - count
                    ii = Me._permutationIndexes(i - 1)
                    ' jodd is the start of this chunk at cycle position ii inside the current run.
                    jodd = Me._squaredPermutationIndex * ii + l + j
                    recJ = jodd + count
                    jj = 0
                    Do
                        recJ = recJ - 1
                        reali(jj) = reals(recJ)
                        imagi(jj) = imaginaries(recJ)
                        jj = jj + 1
                    Loop Until recJ = jodd
                    Do

                        recJ = jodd + count
                        ' The negated link gives the next chunk on the cycle; it is copied into
                        ' the current chunk, which then becomes the next one.
                        jj = recJ - Me._squaredPermutationIndex * (ii + Me._permutationIndexes(ii - 1))
                        ii = -Me._permutationIndexes(ii - 1)
                        Do
                            recJ = recJ - 1
                            jj = jj - 1

                            reals(recJ) = reals(jj)
                            imaginaries(recJ) = imaginaries(jj)

                        Loop Until recJ = jodd
                        jodd = jj

                    Loop Until ii = i
                    ' Writes the saved leader chunk into the last position of the cycle, closing
                    ' it.
                    recJ = jodd + count
                    jj = 0
                    Do
                        recJ = recJ - 1
                        reals(recJ) = reali(jj)
                        imaginaries(recJ) = imagi(jj)

                        jj = jj + 1
                    Loop Until recJ = jodd

                Loop Until j = 0

            Loop Until i = 1

            ' Restarts the cycle walk for the next run down.
            i = _permutationCyclesLongerThanOne + 1
            l = l - jkk
        Loop

        Return True

    End Function

    ''' <summary>
    ''' Undoes the square-factor ordering in place by pairwise swaps. i0 counts up through positions
    ''' while i1 is its partner, advanced by j1 (table entry 1) and carried through the table on
    ''' overflow, like adding 1 to a reversed number. Swapping only when i0 &lt; i1 exchanges each
    ''' pair once. Example 12 (table [12, 6, 2, 1]): the first swap exchanges positions 1 and 6.
    ''' </summary>
    Private Function reorderSquaredFactors(ByVal reals() As Double, ByVal imaginaries() As Double) As Boolean
        Dim i0 As Integer
        Dim i1 As Integer
        Dim j1 As Integer
        i0 = 1
        j1 = Me._squaredPermutationIndexes(i0)
        i1 = j1
        Dim metric As Integer
        metric = 0
        Do
            ' The first run needs no i0 < i1 test because i1 starts at j1, which is above i0.
            Manager.Swap(reals, i0, i1)
            Manager.Swap(imaginaries, i0, i1)
            i0 = i0 + 1
            i1 = i1 + j1
        Loop While i1 < _elementCountMinusOne
        '
        '         end of unscrambling for odd factors
        '
        Do
            ' Carry: subtracts the entry just overflowed and adds the next smaller one, repeating
            ' while i1 still exceeds the limit at that level.
            Do
                i1 = i1 - Me._squaredPermutationIndexes(metric)
                metric += 1
                i1 += Me._squaredPermutationIndexes(metric + 1)
            Loop While i1 >= Me._squaredPermutationIndexes(metric)

            metric = 0
            Do
                ' Pairs with i0 ≥ i1 were already swapped from the other side, so they only
                ' advance.
                If i0 < i1 Then
                    Do
                        Manager.Swap(reals, i0, i1)
                        Manager.Swap(imaginaries, i0, i1)
                        i0 = i0 + 1
                        i1 = i1 + j1
                    Loop While i1 < _elementCountMinusOne
                Else
                    i0 = i0 + 1
                    i1 = i1 + j1
                End If
            Loop While i1 < _elementCountMinusOne
        Loop While i0 < _elementCountMinusOne

        Return True

    End Function

    ''' <summary>
    ''' Performs the Forward Meta function.
    ''' </summary>
    ''' <remarks>Used to manage overloading methods</remarks>
    Public Overrides Function Forward(ByVal reals() As Single, ByVal imaginaries() As Single) As Boolean
        ' The single-precision overload runs the separate lFFTsng path and its gl/gf state, and
        ' returns its result, True.
        Return Me.lFFTsng(reals, imaginaries)
    End Function

    ''' <summary>
    ''' ByRef helpers used by the single-precision code to step counters in place.
    ''' </summary>
    Private Shared Sub incr(ByRef value As Integer)

        ' Increment the argument by 1.

        value += 1

    End Sub

    Private Shared Sub decr(ByRef value As Integer)

        ' Decrement the argument by 1.

        value -= 1

    End Sub

    ''' <summary>
    ''' Factors the transform size and sets up the permutation indexes
    ''' for the single precision transform.
    ''' </summary>
    Public Function lSetFactors(ByVal vlFFTsize As Integer) As Boolean
        ' A Static local in an instance method belongs to that instance. It remembers the last
        ' size so that a repeat call skips all work; it starts at 0. Every path of this method
        ' returns False.
        Static lastFftSize As Integer

        If lastFftSize = vlFFTsize Then
            Return False
        End If

        ' ElementCount is set before the size-1 check, so a size of 1 updates it and then returns
        ' without building tables.
        Me.ElementCount = vlFFTsize
        ' the double-precision factors no longer match ElementCount; CalculateFactors rebuilds them
        Me._factorsCount = 0
        lastFftSize = vlFFTsize

        Dim ilRadix As Integer
        Dim ilRadixSq As Integer
        Dim lwNumber As Integer
        Dim ilMaxIndex As Integer
        Dim ilBaseIndex As Integer = 0
        Dim ilN2 As Integer
        Dim ilFactorIndex As Integer
        Dim ilN1 As Integer = 65

        ' allocate the factor array.
        ReDim glFactors(ilN1)

        ilFactorIndex = 0

        ' check for special cases and set lwNumber = vlFFTsize for regular cases
        If vlFFTsize >= 0 Then
            If vlFFTsize = 1 Then
                Return False
            End If
            lwNumber = vlFFTsize
        Else
            lwNumber = -vlFFTsize
        End If

        ' Every slot starts at 1, so unused slots never exceed a real factor in the maximum search
        ' below.
        For ilN2 = ilBaseIndex To ilN1
            glFactors(ilN2) = 1
        Next ilN2

        ' find powers of 4
        ilRadix = 4
        ' Same factoring steps as CalculateFactors: each 16 dividing the size yields one 4 at the
        ' front, mirrored later.
        ilRadixSq = ilRadix * ilRadix
        Do While lwNumber Mod ilRadixSq = 0
            glFactors(ilFactorIndex) = ilRadix
            incr(ilFactorIndex)
            lwNumber \= ilRadixSq
        Loop

        ' find squared odd factors starting with 3
        ilRadix = 3
        ilRadixSq = ilRadix * ilRadix
        ' Odd squares j*j are removed for j = 3, 5, 7, ..., leaving an odd part with no square
        ' factor.
        Do
            Do While lwNumber Mod ilRadixSq = 0
                glFactors(ilFactorIndex) = ilRadix
                incr(ilFactorIndex)
                lwNumber \= ilRadixSq
            Loop
            ilRadix += 2
            ilRadixSq = ilRadix * ilRadix
        Loop While ilRadixSq <= lwNumber

        ' Treat case where unfinished odd factor or product of 4 is remaining:
        If lwNumber <= 4 Then
            ' Here lwNumber is a prime number or it equals 4

            ilMaxIndex = ilFactorIndex
            ' A remainder of 1 to 4 is the single middle factor; ilMaxIndex marks where the square
            ' factors end. A remainder of 1 is not counted.
            glFactors(ilFactorIndex) = lwNumber
            If lwNumber <> 1 Then
                incr(ilFactorIndex)
            End If
        Else
            ilRadix = 2
            ilRadixSq = ilRadix * ilRadix

            ' first factor a two squared
            If lwNumber Mod ilRadixSq = 0 Then
                glFactors(ilFactorIndex) = ilRadix
                incr(ilFactorIndex)
                lwNumber \= ilRadixSq
            End If

            ' pick up rest of factors
            ilMaxIndex = ilFactorIndex
            ilRadix = 2
            Do
                If lwNumber Mod ilRadix = 0 Then
                    glFactors(ilFactorIndex) = ilRadix
                    incr(ilFactorIndex)
                    lwNumber \= ilRadix
                End If
                ' Trial radices 2, 3, 5, 7, 9, ..., each tested once since no square remains.
                ' Example 30: yields 2, 3, 5.
                ilRadix = ((ilRadix + 1) \ 2) * 2 + 1
            Loop While ilRadix <= lwNumber
        End If

        ' Store reversed factors in second half of array factor().
        ilN2 = ilMaxIndex
        ' Mirrors the square factors after the middle ones, as in CalculateFactors. Example 12:
        ' [2, 3, 2] with square count 1.
        Do While ilN2 > 0
            decr(ilN2)
            glFactors(ilFactorIndex) = glFactors(ilN2)
            incr(ilFactorIndex)
        Loop
        ' The square count goes into the slot after the last factor; the ReDim Preserve below
        ' keeps it.
        glFactors(ilFactorIndex) = ilMaxIndex
        glNumFactors = ilFactorIndex
        ilN1 = ilBaseIndex + glNumFactors
        ReDim Preserve glFactors(ilN1)

        ' Find unused powers of radices.
        glNumSqrdFactors = glFactors(ilN1)

        ' Find the maximum radix.
        glMaxFactor = glFactors(ilBaseIndex)
        ' The maximum search runs over every slot up to the count slot.
        For ilN2 = ilBaseIndex To ilN1
            If glMaxFactor < glFactors(ilN2) Then
                glMaxFactor = glFactors(ilN2)
            End If
        Next ilN2

        ' Factors 2 to 5 have dedicated kernels; only larger ones need the DFT tables.
        If glMaxFactor > 5 Then
            ' allocate working storage for DFT routines
            mlAllocateDFTtables(glMaxFactor)
        End If

        ' establish permutation indexes for factors
        mlSetSqrdPermutation()
        ' mlSetSqrdPermutation must run first, since it may ReDim glPrmtIndx, which
        ' mlSetPermutation then grows. It also reads glSize, so lFFTsng sets glSize before calling
        ' here.
        mlSetPermutation()

        Return False
    End Function

    ''' <summary>
    ''' Allocates working storage for the DFT of factors greater than 5.
    ''' </summary>
    Public Function mlAllocateDFTtables(ByVal vlSize As Integer) As Integer
        ' Grows the four DFT work arrays only when a larger factor appears; smaller sizes reuse
        ' them. The Static size is kept per instance. Always returns 0.
        Static allocatedSize As Integer
        If allocatedSize < vlSize Then
            allocatedSize = vlSize
            ReDim gfCosine(vlSize - 1)
            ReDim gfSine(vlSize - 1)
            ReDim gfReTmp(vlSize - 1)
            ReDim gfImTmp(vlSize - 1)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Builds the cosine and sine tables for the DFT of the specified factor.
    ''' </summary>
    Public Function mlBuildDFTtables(ByVal vlSize As Integer) As Integer
        ' Fills gfCosine and gfSine with multiples of the angle −2π / vlSize, so entry j holds cos
        ' and sin of (j + 1) times that angle and the last entry holds (1, 0). The lower end is
        ' filled by rotation, and the upper end gets the same values with the sine negated,
        ' matching sin((n − m)θ) = −sin(mθ). Tables are rebuilt only when the size differs from
        ' the previous call. Example 7: entries 0–2 and 5–3 pair up, and entry 6 is (1, 0).
        Static builtSize As Integer
        Dim gfCosStep As Double
        Dim gfNewCos As Double
        Dim gfCos As Double
        Dim gfAngle As Double
        Dim gfSinStep As Double
        Dim gfNewSin As Double
        Dim gfSin As Double
        Dim ilLower As Integer
        Dim ilUpper As Integer
        If builtSize <> vlSize Then
            builtSize = vlSize
            gfAngle = -8.0 * gfPiover4 / Convert.ToDouble(builtSize)
            gfCosStep = System.Math.Cos(gfAngle)
            gfSinStep = System.Math.Sin(gfAngle)
            ilUpper = builtSize - 1
            gfCos = 1.0
            gfCosine(ilUpper) = gfCos
            gfSin = 0.0
            gfSine(ilUpper) = gfSin
            ilLower = 0
            Do
                ' Angle addition: each step moves the running pair by one angle. Storing the sine
                ' negated keeps the upper half as the conjugate mirror.
                gfNewCos = gfCos * gfCosStep + gfSin * gfSinStep
                gfNewSin = gfCos * gfSinStep - gfSin * gfCosStep
                gfCos = gfNewCos
                gfSin = -gfNewSin
                gfCosine(ilLower) = gfNewCos
                gfSine(ilLower) = gfNewSin
                decr(ilUpper)
                gfCosine(ilUpper) = gfCos
                gfSine(ilUpper) = gfSin
                incr(ilLower)
            Loop While ilLower < ilUpper
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Establishes the permutation indexes for the non-squared factors.
    ''' </summary>
    Public Function mlSetPermutation() As Integer
        ' Single-precision twin of createPermutations: partial products of the middle factors, a
        ' digit-reversal counter with carries, then cycle marking. Entries are linked by negated
        ' successors, and glIndx1 receives the last cycle leader. Runs only when two or more
        ' middle factors exist, and always returns 0.
        Dim ilIndex As Integer
        Dim ilProducts() As Integer
        Dim ilN As Integer
        Dim ilP1 As Integer
        Dim ilP2 As Integer
        Dim ilMaxProduct As Integer
        Dim ilMaxs As Integer
        Dim ilK As Integer
        If 2 * glNumSqrdFactors + 1 < glNumFactors Then
            ReDim ilProducts(glFactors.GetUpperBound(0))
            For ilIndex = ilProducts.GetLowerBound(0) To ilProducts.GetUpperBound(0)
                ilProducts(ilIndex) = glFactors(ilIndex)
            Next ilIndex
            ' Partial products from the end of the middle factors back to the first. Example 30:
            ' [30, 15, 5, 1].
            ilN = glNumFactors - glNumSqrdFactors - 1
            ilProducts(ilN + 1) = 1
            Do
                ilProducts(ilN) = glFactors(ilN) * ilProducts(ilN + 1)
                decr(ilN)
            Loop While ilN <> glNumSqrdFactors - 1
            ilMaxProduct = ilProducts(glNumSqrdFactors)
            ' Grows only, keeping the array when it is already large enough.
            If glPrmtIndx.GetUpperBound(0) <= ilMaxProduct Then
                ReDim Preserve glPrmtIndx(ilMaxProduct + 1)
            End If
            ilMaxs = ilMaxProduct - 1
            ilP1 = glNumSqrdFactors + 2
            ilP2 = ilProducts(ilP1 - 1)
            ilK = 0
            ilN = 1
            Do While ilN <= ilMaxs
                ilK = ilK + ilP2
                Do While ilK >= ilMaxProduct
                    ilK = ilK - ilMaxProduct
                    ilMaxProduct = ilP2
                    ilP2 = ilProducts(ilP1)
                    incr(ilP1)
                    ilK = ilK + ilP2
                Loop
                glPrmtIndx(ilN - 1) = ilK
                ilMaxProduct = ilProducts(glNumSqrdFactors)
                ilP1 = glNumSqrdFactors + 2
                ilP2 = ilProducts(ilP1 - 1)
                incr(ilN)
            Loop

            ' mark the permutation cycles
            ilN = 0
            ' Same marking as createPermutations: a negative entry means visited, and a leader's
            ' slot stays positive.
            Do
                Do
                    ilP2 = glPrmtIndx(ilN)
                    incr(ilN)
                Loop While ilP2 < 0
                If ilP2 <> ilN Then
                    Do While ilP2 <> ilN
                        ilP1 = ilP2
                        ilP2 = glPrmtIndx(ilP1 - 1)
                        glPrmtIndx(ilP1 - 1) = -ilP2
                    Loop
                    glIndx1 = ilP2
                Else
                    glPrmtIndx(ilN - 1) = -ilN
                End If
            Loop While ilN <> ilMaxs
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Sets the rotation factors for the specified span.
    ''' </summary>
    Public Function mlSetRotationFactors(ByVal vlSize As Integer) As Integer
        ' gfCd = 2·sin²(π/n) equals 1 − cos(2π/n), so callers use 1 − gfCd as the cosine of the
        ' step without losing precision at small angles. gfSd is sin(−2π/n). A nonpositive size
        ' leaves the old values. Always returns 0.
        If vlSize > 0 Then
            gfPiOverN = -4.0 * gfPiover4 / Convert.ToDouble(vlSize)
            gf2PiOverN = 2.0 * gfPiOverN
            gfCd = System.Math.Sin(gfPiOverN)
            gfCd = 2.0 * gfCd * gfCd
            gfSd = System.Math.Sin(gf2PiOverN)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Establishes the permutation indexes for the squared factors.
    ''' </summary>
    Public Function mlSetSqrdPermutation() As Integer
        ' Single-precision twin of createSquaredPermutations. It builds glPrmtSqrdIndx from glSize
        ' and sets glIndx2 to the block length. Without square factors it resizes glPrmtIndx to
        ' glMaxFactor and uses a block length of 1. glSize must already be set.
        Dim ilLow As Integer
        Dim ilPrevious As Integer
        Dim ilHigh As Integer
        Dim ilNext As Integer
        If glNumSqrdFactors = 0 Then
            ReDim glPrmtIndx(glMaxFactor)
            glPrmtIndx(0) = glSize
            glIndx2 = 1
        Else
            ilHigh = glNumSqrdFactors + glNumSqrdFactors + 1
            If glNumFactors < ilHigh Then
                ilHigh -= 1
            End If
            ReDim glPrmtSqrdIndx(ilHigh + 10)
            ilLow = 1
            glPrmtSqrdIndx(0) = glSize
            glPrmtSqrdIndx(ilHigh) = 1
            Do
                ilNext = ilHigh - 1
                ilPrevious = ilLow - 1
                glPrmtSqrdIndx(ilLow) = CInt(glPrmtSqrdIndx(ilPrevious) / glFactors(ilPrevious))
                glPrmtSqrdIndx(ilNext) = glPrmtSqrdIndx(ilHigh) * glFactors(ilPrevious)
                incr(ilLow)
                ilHigh = ilNext
            Loop While ilLow < ilHigh
            glIndx2 = glPrmtSqrdIndx(ilHigh)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Applies the rotation factors to the single precision data.
    ''' </summary>
    Public Function mlApplyRotationSng(ByVal vlSpan As Integer, ByVal vlSpnn As Integer) As Integer
        ' Single-precision twin of applyRotation. It multiplies grRe/grIm by rotations advanced by
        ' recurrence from 1 − gfCd and gfSd, computing in Double and rounding to Single on each
        ' store.
        Dim gfRe As Double
        Dim gfIm As Double
        Dim gfPrevCos As Double
        Dim gfCosSucc As Double
        Dim ilIndex As Integer = 2
        gfCosSucc = 1.0 - gfCd
        Dim ilLimit As Integer
        Dim gfSinSucc As Double = gfSd
        Dim gfPrevSin As Double
        ilLimit = vlSpan
        Do
            Do
                gfPrevCos = gfCosSucc
                gfPrevSin = gfSinSucc
                ilIndex = ilIndex + vlSpan
                Do
                    Do
                        decr(ilIndex)
                        gfRe = grRe(ilIndex)
                        gfIm = grIm(ilIndex)
                        grRe(ilIndex) = CSng(gfCosSucc * gfRe - gfPrevSin * gfIm)
                        grIm(ilIndex) = CSng(gfPrevSin * gfRe + gfCosSucc * gfIm)
                        ilIndex = ilIndex + 1 + vlSpnn
                    Loop While ilIndex <= glSize
                    gfRe = gfSinSucc * gfPrevSin
                    gfPrevSin = gfSinSucc * gfCosSucc + gfPrevCos * gfPrevSin
                    gfCosSucc = gfPrevCos * gfCosSucc - gfRe
                    ilIndex = ilIndex - glSize + vlSpan
                Loop While ilIndex <= vlSpnn
                ilIndex = ilIndex - vlSpnn + 1
                ' c − (gfCd·c + gfSd·s) equals c·cos δ − s·sin δ, and the sine update gives s·cos
                ' δ + c·sin δ: a rotation by δ written in terms of 1 − cos.
                gfCosSucc = gfPrevCos - (gfCd * gfPrevCos + gfSd * gfSinSucc)
                gfSinSucc += gfSd * gfPrevCos - gfCd * gfSinSucc
                ' Same first-order renormalization as in applyRotation; gfPrevCos is reused here
                ' as the scale factor.
                gfPrevCos = 0.5 / (gfCosSucc * gfCosSucc + gfSinSucc * gfSinSucc) + 0.5
                gfSinSucc = gfPrevCos * gfSinSucc
                gfCosSucc = gfPrevCos * gfCosSucc
            Loop While ilIndex <= ilLimit
            ' Restarts from an exact Cos and Sin of (index − 1)·(−2π/n), or from the base step once
            ' ilIndex has passed the span.
            If ilIndex < vlSpan Then
                gfSinSucc = Convert.ToDouble(ilIndex - 1) * gf2PiOverN
                gfCosSucc = System.Math.Cos(gfSinSucc)
                gfSinSucc = System.Math.Sin(gfSinSucc)
            Else
                ilIndex = ilIndex - vlSpan + 2
                gfCosSucc = 1.0 - gfCd
                gfSinSucc = gfSd
            End If
            ilLimit = vlSpan
        Loop While ilIndex <= 2
        Return 0
    End Function

    ''' <summary>
    ''' Performs the single precision DFT for factors greater than 5.
    ''' </summary>
    Public Function mlDFTsng(ByVal vlFactor As Integer, ByVal vlSpan As Integer, ByVal vlSpnn As Integer) As Integer
        ' Single-precision twin of dft. It folds mirrored input pairs into sums (odd
        ' gfReTmp/gfImTmp slots) and differences (even slots), writes the total as output 0, then
        ' forms outputs j and factor − j together. gfCosine and gfSine come from mlBuildDFTtables,
        ' where entry m − 1 holds the angle multiple m.
        Dim gfIm0 As Double
        Dim gfSinIm As Double
        Dim gfSumIm As Double
        Dim gfImUp As Double
        Dim gfImDown As Double
        Dim gfRe0 As Double
        Dim gfSinRe As Double
        Dim gfSumRe As Double
        Dim gfReUp As Double
        Dim gfReDown As Double
        Dim ilBase As Integer = 0
        Dim ilTerm As Integer
        Dim ilTmp As Integer
        Dim ilAngle As Integer
        Dim ilUp As Integer
        Dim ilDown As Integer
        Do
            Do
                ilUp = ilBase
                ilDown = ilBase + vlSpnn
                gfRe0 = grRe(ilBase)
                gfIm0 = grIm(ilBase)
                gfSumRe = gfRe0
                gfSumIm = gfIm0
                ilTerm = 0
                ilUp = ilUp + vlSpan
                Do
                    ilDown = ilDown - vlSpan
                    gfReUp = grRe(ilUp)
                    gfReDown = grRe(ilDown)
                    gfImUp = grIm(ilUp)
                    gfImDown = grIm(ilDown)
                    incr(ilTerm)
                    gfReTmp(ilTerm) = gfReUp + gfReDown
                    gfImTmp(ilTerm) = gfImUp + gfImDown
                    gfSumRe = gfReTmp(ilTerm) + gfSumRe
                    gfSumIm = gfImTmp(ilTerm) + gfSumIm
                    incr(ilTerm)
                    gfReTmp(ilTerm) = gfReUp - gfReDown
                    gfImTmp(ilTerm) = gfImUp - gfImDown
                    ilUp = ilUp + vlSpan
                Loop While ilUp < ilDown
                grRe(ilBase) = CSng(gfSumRe)
                grIm(ilBase) = CSng(gfSumIm)
                ilUp = ilBase
                ilDown = ilBase + vlSpnn
                ilTerm = 1
                Do
                    ilUp = ilUp + vlSpan
                    ilDown = ilDown - vlSpan
                    ' ilAngle is decremented before each use, so multiple m reads table entry m −
                    ' 1. It then advances by ilTerm and wraps at vlFactor. Example factor 7,
                    ' ilTerm 3: multiples 3, 6, 2.
                    ilAngle = ilTerm
                    gfSumRe = gfRe0
                    gfSumIm = gfIm0
                    gfSinRe = 0.0
                    gfSinIm = 0.0
                    ilTmp = 0
                    Do
                        incr(ilTmp)
                        decr(ilAngle)
                        gfSumRe = gfReTmp(ilTmp) * gfCosine(ilAngle) + gfSumRe
                        gfSumIm = gfImTmp(ilTmp) * gfCosine(ilAngle) + gfSumIm
                        incr(ilTmp)
                        gfSinRe = gfReTmp(ilTmp) * gfSine(ilAngle) + gfSinRe
                        gfSinIm = gfImTmp(ilTmp) * gfSine(ilAngle) + gfSinIm
                        incr(ilAngle)
                        ilAngle = ilAngle + ilTerm
                        If ilAngle > vlFactor Then ilAngle = ilAngle - vlFactor
                    Loop While ilTmp < vlFactor - 1
                    ' The loop stops when ilTerm reaches vlFactor − ilTerm. Factor 7 runs ilTerm =
                    ' 1, 2, 3, giving six outputs besides output 0.
                    ilTmp = vlFactor - ilTerm
                    grRe(ilUp) = CSng(gfSumRe - gfSinIm)
                    grIm(ilUp) = CSng(gfSumIm + gfSinRe)
                    grRe(ilDown) = CSng(gfSumRe + gfSinIm)
                    grIm(ilDown) = CSng(gfSumIm - gfSinRe)
                    incr(ilTerm)
                Loop While ilTerm < ilTmp
                ' Next group; past the end, ilBase drops by N − 1 to the next offset within span.
                ilBase = ilBase + vlSpnn
            Loop While ilBase < glSizem1
            ilBase = ilBase - glSizem1
        Loop While ilBase < vlSpan
        Return 0
    End Function

    ''' <summary>
    ''' Performs the single precision 2-point FFT.
    ''' </summary>
    Public Function mlFFT2sng(ByVal vlSpan As Integer) As Integer
        ' Single-precision twin of fft2. The first loop handles offset 0 with no rotation. The
        ' second pairs each offset with its mirror and reuses the rotation with the cosine
        ' negated, because cos(π − θ) = −cos θ.
        Dim gfCosSucc As Double
        Dim gfImDiff As Double
        Dim gfIm0 As Double
        Dim gfIm1 As Double
        Dim gfReDiff As Double
        Dim gfRe0 As Double
        Dim gfRe1 As Double
        Dim gfSinSucc As Double
        Dim ilSpan2 As Integer
        Dim ilHalfSpan2 As Integer
        Dim ilIndex As Integer = 1
        ilSpan2 = vlSpan + 2
        Dim ilPair As Integer
        Do
            Do
                ilPair = ilIndex + vlSpan
                decr(ilPair)
                decr(ilIndex)
                gfRe1 = grRe(ilPair)
                gfIm1 = grIm(ilPair)
                gfRe0 = grRe(ilIndex)
                gfIm0 = grIm(ilIndex)
                grRe(ilPair) = CSng(gfRe0 - gfRe1)
                grIm(ilPair) = CSng(gfIm0 - gfIm1)
                grRe(ilIndex) = CSng(gfRe0 + gfRe1)
                grIm(ilIndex) = CSng(gfIm0 + gfIm1)
                incr(ilPair)
                ilIndex = ilPair + vlSpan
            Loop While ilIndex <= glSizem1
            ilIndex = ilIndex - glSizem1
        Loop While ilIndex <= 1
        ' Runs only when offsets beyond 0 remain within the span.
        If ilIndex <= vlSpan Then
            gfCosSucc = 1.0 - gfCd
            gfSinSucc = gfSd
            ilHalfSpan2 = ilSpan2 \ 2
            Do
                Do
                    Do
                        Do
                            ilPair = ilIndex + vlSpan
                            decr(ilPair)
                            decr(ilIndex)
                            gfRe1 = grRe(ilPair)
                            gfIm1 = grIm(ilPair)
                            gfRe0 = grRe(ilIndex)
                            gfIm0 = grIm(ilIndex)
                            gfReDiff = gfRe0 - gfRe1
                            gfImDiff = gfIm0 - gfIm1
                            grRe(ilIndex) = CSng(gfRe0 + gfRe1)
                            grIm(ilIndex) = CSng(gfIm0 + gfIm1)
                            grRe(ilPair) = CSng(gfCosSucc * gfReDiff - gfSinSucc * gfImDiff)
                            grIm(ilPair) = CSng(gfSinSucc * gfReDiff + gfCosSucc * gfImDiff)
                            incr(ilPair)
                            ilIndex = ilPair + vlSpan
                        Loop While ilIndex < glSize
                        ilPair = ilIndex - glSize
                        gfCosSucc = -gfCosSucc
                        ilIndex = ilSpan2 - ilPair
                    Loop While ilIndex > ilPair
                    incr(ilIndex)
                    ' Rotates the pair by one step using 1 − gfCd and gfSd, then scales it back to
                    ' unit length as in mlApplyRotationSng.
                    gfReDiff = gfCosSucc - (gfCd * gfCosSucc + gfSd * gfSinSucc)
                    gfSinSucc = gfSd * gfCosSucc - gfCd * gfSinSucc + gfSinSucc
                    gfCosSucc = 0.5 / (gfReDiff * gfReDiff + gfSinSucc * gfSinSucc) + 0.5
                    gfSinSucc = gfCosSucc * gfSinSucc
                    gfCosSucc *= gfReDiff
                Loop While ilIndex <= ilHalfSpan2
                ' Exact restart from Cos and Sin, or widening of ilSpan2 by 2 with a reset to the
                ' base step.
                If ilIndex < ilPair Then
                    gfSinSucc = Convert.ToDouble(ilIndex - 1) * gf2PiOverN
                    gfCosSucc = System.Math.Cos(gfSinSucc)
                    gfSinSucc = System.Math.Sin(gfSinSucc)
                Else
                    ilSpan2 = ilSpan2 + 2
                    ilIndex = CInt((ilSpan2 - vlSpan) / 2 + 1)
                    gfCosSucc = 1.0 - gfCd
                    gfSinSucc = gfSd
                End If
                ilHalfSpan2 = ilSpan2 \ 2
            Loop While ilIndex <= 2
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Performs the single precision 3-point FFT.
    ''' </summary>
    Public Function mlFFT3sng(ByVal vlSpan As Integer) As Integer
        ' Single-precision twin of fft3, the radix-3 butterfly with gfCos120 and gfSin120.
        ' Arithmetic is done in Double and rounded on store. Rotations follow in mlFFTsng through
        ' mlApplyRotationSng.
        Dim gfIm1 As Double
        Dim gfIm0 As Double
        Dim gfRe1 As Double
        Dim gfRe0 As Double
        Dim ilIndex2 As Integer
        Dim ilIndex0 As Integer = 0
        Dim ilIndex1 As Integer
        Do
            Do
                ilIndex1 = ilIndex0 + vlSpan
                ilIndex2 = ilIndex1 + vlSpan
                gfRe0 = grRe(ilIndex0)
                gfIm0 = grIm(ilIndex0)
                gfRe1 = grRe(ilIndex1) + grRe(ilIndex2)
                gfIm1 = grIm(ilIndex1) + grIm(ilIndex2)
                grRe(ilIndex0) = CSng(gfRe0 + gfRe1)
                grIm(ilIndex0) = CSng(gfIm0 + gfIm1)
                gfRe0 += gfCos120 * gfRe1
                gfIm0 += gfCos120 * gfIm1
                gfRe1 = (grRe(ilIndex1) - grRe(ilIndex2)) * gfSin120
                gfIm1 = (grIm(ilIndex1) - grIm(ilIndex2)) * gfSin120
                grRe(ilIndex1) = CSng(gfRe0 - gfIm1)
                grIm(ilIndex1) = CSng(gfIm0 + gfRe1)
                grRe(ilIndex2) = CSng(gfRe0 + gfIm1)
                grIm(ilIndex2) = CSng(gfIm0 - gfRe1)
                ilIndex0 = ilIndex2 + vlSpan
            Loop While ilIndex0 < glSizem2
            ' Past the end, the start drops by N − 1 to the next offset within span.
            ilIndex0 = ilIndex0 - glSizem1
        Loop While ilIndex0 < vlSpan
        Return 0
    End Function

    ''' <summary>
    ''' Performs the single precision 4-point FFT.
    ''' </summary>
    Public Function mlFFT4sng(ByVal vlSpan As Integer) As Integer
        ' Single-precision twin of fft4, with rotations W, W², W³ applied inside. W starts at 1
        ' with zero sine, so offset 0 skips the multiplications.
        Dim gfCos1 As Double
        Dim gfCos2 As Double
        Dim gfCos3 As Double
        Dim gfIm1 As Double
        Dim gfImSum13 As Double
        Dim gfIm0 As Double
        Dim gfImSum02 As Double
        Dim gfIm3 As Double
        Dim gfImDiff13 As Double
        Dim gfIm2 As Double
        Dim gfImDiff02 As Double
        Dim gfRe1 As Double
        Dim gfReSum13 As Double
        Dim gfRe0 As Double
        Dim gfReSum02 As Double
        Dim gfRe3 As Double
        Dim gfReDiff13 As Double
        Dim gfRe2 As Double
        Dim gfReDiff02 As Double
        Dim gfSin1 As Double
        Dim gfSin2 As Double
        Dim gfSin3 As Double
        Dim ilIndex1 As Integer
        Dim ilIndex0 As Integer = 0
        gfCos1 = 1.0
        gfSin1 = 0.0
        Dim ilIndex3 As Integer
        Dim ilIndex2 As Integer
        Do
            Do
                ilIndex1 = ilIndex0 + vlSpan
                ilIndex2 = ilIndex1 + vlSpan
                ilIndex3 = ilIndex2 + vlSpan
                gfRe0 = grRe(ilIndex0)
                gfRe2 = grRe(ilIndex2)
                gfRe1 = grRe(ilIndex1)
                gfRe3 = grRe(ilIndex3)
                gfIm0 = grIm(ilIndex0)
                gfIm2 = grIm(ilIndex2)
                gfIm1 = grIm(ilIndex1)
                gfIm3 = grIm(ilIndex3)
                gfReSum02 = gfRe0 + gfRe2
                gfReDiff02 = gfRe0 - gfRe2
                gfReSum13 = gfRe1 + gfRe3
                gfReDiff13 = gfRe1 - gfRe3
                grRe(ilIndex0) = CSng(gfReSum02 + gfReSum13)
                gfReSum13 = gfReSum02 - gfReSum13
                gfImSum02 = gfIm0 + gfIm2
                gfImDiff02 = gfIm0 - gfIm2
                gfImSum13 = gfIm1 + gfIm3
                gfImDiff13 = gfIm1 - gfIm3
                grIm(ilIndex0) = CSng(gfImSum02 + gfImSum13)
                gfImSum13 = gfImSum02 - gfImSum13
                ' Quarter-turn terms (a − c) ± i·(b − d), stored to outputs 1 and 3.
                gfReSum02 = gfReDiff02 + gfImDiff13
                gfReDiff02 -= gfImDiff13
                gfImSum02 = gfImDiff02 - gfReDiff13
                gfImDiff02 += gfReDiff13
                If gfSin1 = 0.0 Then
                    grRe(ilIndex1) = CSng(gfReSum02)
                    grIm(ilIndex1) = CSng(gfImSum02)
                    grRe(ilIndex2) = CSng(gfReSum13)
                    grIm(ilIndex2) = CSng(gfImSum13)
                    grRe(ilIndex3) = CSng(gfReDiff02)
                    grIm(ilIndex3) = CSng(gfImDiff02)
                Else
                    grRe(ilIndex1) = CSng(gfReSum02 * gfCos1 - gfImSum02 * gfSin1)
                    grIm(ilIndex1) = CSng(gfReSum02 * gfSin1 + gfImSum02 * gfCos1)
                    grRe(ilIndex2) = CSng(gfReSum13 * gfCos2 - gfImSum13 * gfSin2)
                    grIm(ilIndex2) = CSng(gfReSum13 * gfSin2 + gfImSum13 * gfCos2)
                    grRe(ilIndex3) = CSng(gfReDiff02 * gfCos3 - gfImDiff02 * gfSin3)
                    grIm(ilIndex3) = CSng(gfReDiff02 * gfSin3 + gfImDiff02 * gfCos3)
                End If
                ilIndex0 = ilIndex3 + vlSpan
            Loop While ilIndex0 < glSize
            ilIndex0 = ilIndex0 - glSizem1
            ' Rotates W by one step using 1 − gfCd and gfSd, then derives W² by squaring and W³ as
            ' W²·W for the next offset.
            gfCos2 = gfCos1 - (gfCd * gfCos1 + gfSd * gfSin1)
            gfSin1 = gfSd * gfCos1 - gfCd * gfSin1 + gfSin1
            gfCos1 = gfCos2
            gfCos2 = gfCos1 * gfCos1 - gfSin1 * gfSin1
            gfSin2 = 2.0 * gfCos1 * gfSin1
            gfCos3 = gfCos2 * gfCos1 - gfSin2 * gfSin1
            gfSin3 = gfCos2 * gfSin1 + gfSin2 * gfCos1
        Loop While ilIndex0 < vlSpan
        Return 0
    End Function

    ''' <summary>
    ''' Performs the single precision 5-point FFT.
    ''' </summary>
    Public Function mlFFT5sng(ByVal vlSpan As Integer) As Integer
        ' Single-precision twin of fft5. gfCos144 and gfSin144 are computed locally from the 72
        ' values by the double-angle formulas on each call.
        Dim gfCos144 As Double
        Dim gfImRot As Double
        Dim gfIm1 As Double
        Dim gfImSum14 As Double
        Dim gfIm0 As Double
        Dim gfIm2 As Double
        Dim gfImSum23 As Double
        Dim gfImPart As Double
        Dim gfIm3 As Double
        Dim gfImDiff23 As Double
        Dim gfIm4 As Double
        Dim gfImDiff14 As Double
        Dim gfReRot As Double
        Dim gfRe1 As Double
        Dim gfReSum14 As Double
        Dim gfRe0 As Double
        Dim gfRe2 As Double
        Dim gfReSum23 As Double
        Dim gfRePart As Double
        Dim gfRe3 As Double
        Dim gfReDiff23 As Double
        Dim gfRe4 As Double
        Dim gfReDiff14 As Double
        Dim gfSin144 As Double
        Dim ilIndex1 As Integer
        Dim ilIndex0 As Integer = 0
        gfCos144 = gfCos72 * gfCos72 - gfSin72 * gfSin72
        gfSin144 = 2.0 * gfCos72 * gfSin72
        Dim ilIndex2 As Integer
        Dim ilIndex3 As Integer
        Dim ilIndex4 As Integer
        Do
            Do
                ilIndex1 = ilIndex0 + vlSpan
                ilIndex2 = ilIndex1 + vlSpan
                ilIndex3 = ilIndex2 + vlSpan
                ilIndex4 = ilIndex3 + vlSpan
                gfRe1 = grRe(ilIndex1)
                gfRe2 = grRe(ilIndex2)
                gfRe3 = grRe(ilIndex3)
                gfRe4 = grRe(ilIndex4)
                gfIm1 = grIm(ilIndex1)
                gfIm2 = grIm(ilIndex2)
                gfIm3 = grIm(ilIndex3)
                gfIm4 = grIm(ilIndex4)
                gfRe0 = grRe(ilIndex0)
                gfIm0 = grIm(ilIndex0)
                gfReSum14 = gfRe1 + gfRe4
                gfReDiff14 = gfRe1 - gfRe4
                gfImSum14 = gfIm1 + gfIm4
                gfImDiff14 = gfIm1 - gfIm4
                gfReSum23 = gfRe2 + gfRe3
                gfReDiff23 = gfRe2 - gfRe3
                gfImSum23 = gfIm2 + gfIm3
                gfImDiff23 = gfIm2 - gfIm3
                grRe(ilIndex0) = CSng(gfRe0 + gfReSum14 + gfReSum23)
                grIm(ilIndex0) = CSng(gfIm0 + gfImSum14 + gfImSum23)
                gfRePart = gfReSum14 * gfCos72 + gfReSum23 * gfCos144 + gfRe0
                gfImPart = gfImSum14 * gfCos72 + gfImSum23 * gfCos144 + gfIm0
                gfReRot = gfReDiff14 * gfSin72 + gfReDiff23 * gfSin144
                gfImRot = gfImDiff14 * gfSin72 + gfImDiff23 * gfSin144
                grRe(ilIndex1) = CSng(gfRePart - gfImRot)
                grRe(ilIndex4) = CSng(gfRePart + gfImRot)
                grIm(ilIndex1) = CSng(gfImPart + gfReRot)
                grIm(ilIndex4) = CSng(gfImPart - gfReRot)
                gfRePart = gfReSum14 * gfCos144 + gfReSum23 * gfCos72 + gfRe0
                gfImPart = gfImSum14 * gfCos144 + gfImSum23 * gfCos72 + gfIm0
                ' For outputs 2 and 3 the 72 and 144 roles swap and the sin72 term changes sign.
                gfReRot = gfReDiff14 * gfSin144 - gfReDiff23 * gfSin72
                gfImRot = gfImDiff14 * gfSin144 - gfImDiff23 * gfSin72
                grRe(ilIndex2) = CSng(gfRePart - gfImRot)
                grRe(ilIndex3) = CSng(gfRePart + gfImRot)
                grIm(ilIndex2) = CSng(gfImPart + gfReRot)
                grIm(ilIndex3) = CSng(gfImPart - gfReRot)
                ilIndex0 = ilIndex4 + vlSpan
            Loop While ilIndex0 < glSizem2
            ilIndex0 = ilIndex0 - glSizem1
        Loop While ilIndex0 < vlSpan
        Return 0
    End Function

    ''' <summary>
    ''' Reorders the single precision data for the non-squared factors.
    ''' </summary>
    Public Function mlReorderFFTsng() As Integer
        ' Single-precision twin of reorder. It moves blocks of glIndx2 points along the cycles in
        ' glPrmtIndx, in chunks of at most glMaxFactor through the Single scratch arrays, working
        ' run by run from the end of the array down.
        Dim ilI As Integer
        Dim ilII As Integer
        Dim ilJ As Integer
        Dim ilL As Integer
        Dim ilRecJ As Integer
        Dim ilJJ As Integer
        Dim ilJodd As Integer
        Dim ilCount As Integer
        Dim ilJkk As Integer
        Dim sgRe(glMaxFactor - 1) As Single
        Dim sgIm(glMaxFactor - 1) As Single
        If glNumSqrdFactors > 0 Then
            ilJkk = glPrmtSqrdIndx(glNumSqrdFactors)
        Else
            ilJkk = glSize
        End If
        ilI = glIndx1 + 1
        ilL = glSizem1 - ilJkk + 1
        Do While ilL >= 0
            Do
                Do
                    decr(ilI)
                Loop While glPrmtIndx(ilI - 1) < 0
                ilJ = glIndx2
                Do
                    ilCount = ilJ
                    If ilJ > glMaxFactor Then ilCount = glMaxFactor
                    ilJ = ilJ - ilCount
                    ilII = glPrmtIndx(ilI - 1)
                    ilJodd = glIndx2 * ilII + ilL + ilJ
                    ilRecJ = ilJodd + ilCount
                    ilJJ = 0
                    Do
                        decr(ilRecJ)
                        sgRe(ilJJ) = grRe(ilRecJ)
                        sgIm(ilJJ) = grIm(ilRecJ)
                        incr(ilJJ)
                    Loop Until ilRecJ = ilJodd
                    Do
                        ilRecJ = ilJodd + ilCount
                        ' The negated link gives the next chunk on the cycle, which is copied into
                        ' the current chunk.
                        ilJJ = ilRecJ - glIndx2 * (ilII + glPrmtIndx(ilII - 1))
                        ilII = -glPrmtIndx(ilII - 1)
                        Do
                            decr(ilRecJ)
                            decr(ilJJ)
                            grRe(ilRecJ) = grRe(ilJJ)
                            grIm(ilRecJ) = grIm(ilJJ)
                        Loop Until ilRecJ = ilJodd
                        ilJodd = ilJJ
                    Loop Until ilII = ilI
                    ilRecJ = ilJodd + ilCount
                    ilJJ = 0
                    Do
                        decr(ilRecJ)
                        grRe(ilRecJ) = sgRe(ilJJ)
                        grIm(ilRecJ) = sgIm(ilJJ)
                        incr(ilJJ)
                    Loop Until ilRecJ = ilJodd
                Loop Until ilJ = 0
            Loop Until ilI = 1
            ilI = glIndx1 + 1
            ilL = ilL - ilJkk
        Loop
        Return 0
    End Function

    ''' <summary>
    ''' Reorders the single precision data for the squared factors.
    ''' </summary>
    Public Function mlReorderSqrdFactorsSng() As Integer
        ' Single-precision twin of reorderSquaredFactors. It swaps positions with their
        ' counterparts from glPrmtSqrdIndx and exchanges each pair once, because a swap happens
        ' only when ilI0 < ilI1.
        Dim ilMetric As Integer
        Dim ilI1 As Integer
        Dim ilI0 As Integer = 1
        Dim ilJ1 As Integer = glPrmtSqrdIndx(ilI0)
        ilI1 = ilJ1
        ilMetric = 0
        Do
            Manager.Swap(grRe, ilI0, ilI1)
            Manager.Swap(grIm, ilI0, ilI1)
            incr(ilI0)
            ilI1 = ilI1 + ilJ1
        Loop While ilI1 < glSizem1
        Do
            Do
                ' Carry through the table, as in reorderSquaredFactors, when the partner index
                ' passes the limit at this level.
                ilI1 = ilI1 - glPrmtSqrdIndx(ilMetric)
                incr(ilMetric)
                ilI1 = glPrmtSqrdIndx(ilMetric + 1) + ilI1
            Loop While ilI1 >= glPrmtSqrdIndx(ilMetric)
            ilMetric = 0
            Do
                If ilI0 < ilI1 Then
                    Do
                        Manager.Swap(grRe, ilI0, ilI1)
                        Manager.Swap(grIm, ilI0, ilI1)
                        incr(ilI0)
                        ilI1 = ilI1 + ilJ1
                    Loop While ilI1 < glSizem1
                Else
                    incr(ilI0)
                    ilI1 = ilI1 + ilJ1
                End If
            Loop While ilI1 < glSizem1
        Loop While ilI0 < glSizem1
        Return 0
    End Function

    ''' <summary>
    ''' Performs the single precision mixed radix FFT on the stored data.
    ''' </summary>
    Public Function mlFFTsng() As Integer
        ' Drives the single-precision stages in factor order, refreshing the rotation step for
        ' each span before its kernel. Factors 3, 5 and larger get mlApplyRotationSng except at
        ' the last stage. Then the square part and, if needed, the middle permutation are
        ' unscrambled. Relies on lSetFactors having run for glSize.
        Dim ilFactor As Integer
        Dim ilFactorIndex As Integer
        Dim ilSpan As Integer = glSize
        ilFactorIndex = 0
        Dim ilPreviousSpan As Integer
        Do While ilFactorIndex < glNumFactors
            mlSetRotationFactors(ilSpan)
            ilFactor = glFactors(ilFactorIndex)
            ilPreviousSpan = ilSpan
            ilSpan = ilSpan \ ilFactor
            Select Case ilFactor
                Case 2
                    mlFFT2sng(ilSpan)
                Case 3
                    mlFFT3sng(ilSpan)
                    If ilFactorIndex < glNumFactors - 1 Then mlApplyRotationSng(ilSpan, ilPreviousSpan)
                Case 4
                    mlFFT4sng(ilSpan)
                Case 5
                    mlFFT5sng(ilSpan)
                    If ilFactorIndex < glNumFactors - 1 Then mlApplyRotationSng(ilSpan, ilPreviousSpan)
                Case Else
                    ' Tables are built for this factor before mlDFTsng reads them;
                    ' mlAllocateDFTtables sized them when the factors were set.
                    mlBuildDFTtables(ilFactor)
                    mlDFTsng(ilFactor, ilSpan, ilPreviousSpan)
                    If ilFactorIndex < glNumFactors - 1 Then mlApplyRotationSng(ilSpan, ilPreviousSpan)
            End Select
            incr(ilFactorIndex)
        Loop
        ' Square unscrambling first, then the middle permutation only when two or more middle
        ' factors exist.
        If glNumSqrdFactors <> 0 Then mlReorderSqrdFactorsSng()
        If 2 * glNumSqrdFactors + 1 < glNumFactors Then mlReorderFFTsng()
        Return 0
    End Function

    ''' <summary>
    ''' Performs the forward single precision FFT.
    ''' </summary>
    Public Function lFFTsng(ByVal reals() As Single, ByVal imaginaries() As Single) As Boolean
        ' Binds the caller's arrays to grRe/grIm by reference and caches the size and its bounds,
        ' then factors and transforms in place. Lengths below 2 are left untouched. The return
        ' value is True on every path, as in the Double Forward.
        If reals Is Nothing Then
            Throw New ArgumentNullException("reals")
        ElseIf imaginaries Is Nothing Then
            Throw New ArgumentNullException("imaginaries")
        End If
        grRe = reals
        grIm = imaginaries
        ' glSize and its offsets must be set before lSetFactors, because mlSetSqrdPermutation
        ' stores glSize into its tables.
        glSize = reals.Length
        glSizem1 = glSize - 1
        glSizem2 = glSize - 2
        If glSize < 2 Then
            ' nothing to transform
        Else

            ' lSetFactors returns early when the size matches its last call, reusing the tables
            ' built then.
            lSetFactors(glSize)
            mlFFTsng()

        End If
        Return True

    End Function

    ' performs FFT inverse for factors 2,3,4,5
    Public Function lIFFTsng(ByVal reals() As Single, ByVal imaginaries() As Single) As Boolean
        ' Same steps as lFFTsng: binds the arrays, caches the size, factors the length and runs
        ' mlFFTsng in place. Lengths below 2 are left untouched, and it always returns False.
        If reals Is Nothing Then
            Throw New ArgumentNullException("reals")
        ElseIf imaginaries Is Nothing Then
            Throw New ArgumentNullException("imaginaries")
        End If
        grRe = reals
        grIm = imaginaries
        glSize = reals.Length
        glSizem1 = glSize - 1
        glSizem2 = glSize - 2
        If glSize < 2 Then
            ' nothing to transform
        Else
            lSetFactors(glSize)
            mlFFTsng()

        End If
        Return False

    End Function
End Class
