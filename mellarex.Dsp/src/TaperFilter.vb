''' <summary>Digitally filters the spectrum.</summary>
Public NotInheritable Class TaperFilter

#Region " CONSTRUCTORS "

  ''' <summary>Assigns the filter type.</summary>
  Public Sub New(ByVal filterType As TaperFilterType)
    MyBase.New()
    ' LowFrequency, HighFrequency and TransitionBand stay at zero until they are assigned. Zero
    ' frequencies fail every frequency check in ValidateFilterFrequencies, so only
    ' TaperFilterType.None can pass before they are set.
    Me.FilterType = filterType
  End Sub

#End Region

#Region " SHARED "

  ''' <summary>Validates the filter settings.</summary>
  ''' <param name="filterType">Type of the filter.</param>
  ''' <param name="samplingRate">The sampling rate.</param>
  ''' <param name="lowFrequency">The low frequency.</param>
  ''' <param name="highFrequency">The high frequency.</param>
  ''' <param name="transitionBand">The transition band.</param>
  ''' <returns>True if valid.</returns>
  Public Shared Function ValidateFilterFrequencies(ByVal filterType As TaperFilterType, ByVal samplingRate As Double, ByVal lowFrequency As Double, ByVal highFrequency As Double, ByVal transitionBand As Double) As ValidationOutcome

    ' The message stays empty when every check passes, so an empty FailureReason always goes with
    ' a valid outcome.
    Dim statusMessage As String = String.Empty

    Dim validated As Boolean = True
    ' A non-positive sampling rate ends validation at once, before the filter type is looked at,
    ' so it is reported even for TaperFilterType.None.
    If samplingRate <= 0 Then
      statusMessage = "Sampling rate must be positive."
      Return New ValidationOutcome(False, statusMessage)
    End If
    ' Each case checks that the taper stays above zero and at or below samplingRate / 2, the taper
    ' spanning half the transition band on each side of a cut-off. Only the first failing check in
    ' a case sets the message.
    Select Case filterType
      ' A high-pass filter reads only highFrequency and ignores lowFrequency. Example:
      ' samplingRate 1000, highFrequency 100 and transitionBand 10 give 95 > 0 and 105 <= 500, so
      ' the settings pass.
      Case TaperFilterType.HighPass
        If highFrequency - transitionBand / 2 <= 0 Then
          validated = False
          statusMessage = "Filter frequency must exceed half the transition band."
        ElseIf highFrequency + transitionBand / 2 > samplingRate / 2 Then
          validated = False
          statusMessage = "Filter frequency plus half transition band must be lower than half the sampling rate."
        End If
      ' A low-pass filter reads only lowFrequency, mirroring the high-pass case. Example:
      ' lowFrequency 4 with transitionBand 10 fails because 4 - 5 <= 0.
      Case TaperFilterType.LowPass
        If lowFrequency - transitionBand / 2 <= 0 Then
          validated = False
          statusMessage = "Filter frequency must exceed half the transition band."
        ElseIf lowFrequency + transitionBand / 2 > samplingRate / 2 Then
          validated = False
          statusMessage = "Filter frequency plus half transition band must be lower than half the sampling rate."
        End If

      ' The two edges must be at least one whole transition band apart, because each taper reaches
      ' half a band toward the other. Example: low 100, high 105 and band 10 give 105 - 10 = 95 <
      ' 100 and fail, while high 110 gives exactly 100 and passes.
      Case TaperFilterType.BandPass

        ' low and high frequencies must be larger 
        ' than half the transition band.
        '
        If lowFrequency - transitionBand / 2 <= 0 Then
          validated = False
          statusMessage = "Low pass-band frequency must exceed half the transition band."
        ElseIf highFrequency - transitionBand < lowFrequency Then
          validated = False
          statusMessage = "High pass-band frequency must exceed the low frequenny plus the transition band."
        ElseIf highFrequency + transitionBand / 2 > samplingRate / 2 Then
          validated = False
          statusMessage = "High pass-band frequency plus half transition band must be lower than half the sampling rate."
        End If

      ' Band-reject applies the same three limits as band-pass, on the edges of the stop band
      ' instead of the pass band.
      Case TaperFilterType.BandReject
        If lowFrequency - transitionBand / 2 <= 0 Then
          validated = False
          statusMessage = "Low stop-band frequency must exceed half the transition band."
        ElseIf highFrequency - transitionBand < lowFrequency Then
          validated = False
          statusMessage = "High stop-band frequency must exceed the low frequenny plus the transition band."
        ElseIf highFrequency + transitionBand / 2 > samplingRate / 2 Then
          validated = False
          statusMessage = "High stop-band frequency plus half transition band must be lower than half the sampling rate."
        End If

      ' Any other type, including None, has no frequencies to check and is reported valid with an
      ' empty message.
      Case Else

    End Select

    Return New ValidationOutcome(validated, statusMessage)

  End Function

#End Region

#Region " METHODS "

  ''' <summary>Returns the bin number of a given frequency
  ''' given the time series length and sample time</summary>
  ''' <param name="frequency"></param>
  ''' <param name="samplingRate"></param>
  ''' <param name="timeSeriesLength"></param>
  Private Shared Function FrequencyIndex(ByVal frequency As Double, ByVal samplingRate As Double, ByVal timeSeriesLength As Int32) As Int32
    ' Values at or below Single.Epsilon count as non-positive here. The same threshold is used for
    ' the frequency below.
    If samplingRate <= Single.Epsilon Then
      Throw New ArgumentOutOfRangeException(CStr(samplingRate), "Sampling rate must be positive")
    End If
    ' At least three samples are required before a bin can be computed.
    If timeSeriesLength <= 2 Then
      Throw New ArgumentOutOfRangeException(CStr(timeSeriesLength), "Time series length must exceed 2")
    End If
    If frequency <= Single.Epsilon Then
      Throw New ArgumentOutOfRangeException(CStr(frequency), "Frequency must be positive")
    End If
    ' The bin spacing is samplingRate / timeSeriesLength, so the bin is the frequency divided by
    ' that spacing. CInt rounds to the nearest integer and sends halves to even. Example: 100 at
    ' 1000 samples per second over 1024 samples gives 102.4, which becomes bin 102.
    Return CInt(frequency * timeSeriesLength / samplingRate)
  End Function

  ''' <summary>Returns the bin number of a given frequency
  ''' using the current sampling rate and time series length.</summary>
  ''' <param name="frequency"></param>
  Private Function FrequencyIndex(ByVal frequency As Double) As Int32
    ' The sampling rate and length come from the fields that Taper stores just before converting
    ' its frequencies. Before the first Taper call both are zero, and the shared overload throws.
    Return FrequencyIndex(frequency, _samplingRate, _timeSeriesLength)
  End Function

#Region " HIGH PASS and LOW PASS "

  ''' <summary> Zaps the low frequencies.</summary>
  ''' <remarks> This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry. This is in contrast to the scheme used in 
  ''' <see cref="GetFrequencies">GetFrequencies</see>, which assumes negative frequencies
  ''' from n/2 to n and the transform is as a real transform. <p>
  ''' </p><p>
  ''' The input taper filter frequency is given as a frequency index, 
  ''' ranging from 0 to 2*(N-1). For frequency less then hf=Sample rate/(2N-1),
  ''' where N is the time series length, be in the filter range, the frequency 
  ''' variable must be larger than N*hf which equals he Nyquist frequency. 
  ''' Filtered frequencies must be < M, where M = (N/2) + 1.</p>
  ''' </remarks>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal. The value
  ''' should not exceed N/2 and should be larger than the minimum fundamental frequency
  ''' of hf = Sampling rate/(2N-2) and should include the filter transition band 
  ''' around the filter frequency:
  ''' <c>(frequency * transitionBandCount) greater or equal to transitionBandCount</c>.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions. Larger values provide greater filter tapering and
  ''' thus better attenuation.</param>
  ''' <param name="toIndex">Specifies the ramp ending index.</param>
  ''' <param name="reals">Specifies an array containing the frequencies.</param>
  ''' <param name="imaginaries">Specifies an array containing also the frequencies.</param>
  Public Shared Function LowPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal toIndex As Int32, ByVal reals As Double(), ByVal imaginaries As Double()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' elementCount is N, the full two-sided spectrum length. Bin k and bin N - k are handled as
    ' the positive- and negative-frequency partners of one component.
    Dim elementCount As Int32 = reals.Length

    ' The taper starts half a transition band below the cut-off bin. Integer division drops an odd
    ' half, so a band of 5 starts 2 bins below the cut-off and ends 3 bins above it.
    Dim lowCutoff As Int32 = frequency - transitionBandCount \ 2
    ' A lowCutoff of at least 1 keeps the DC bin out of the taper. It also keeps the mirror index
    ' N - lowCutoff inside the array.
    If lowCutoff <= 0 Then
      Throw New ArgumentOutOfRangeException("frequency", frequency, "Filter frequency minus half the transition band must exceed zero.")
    End If

    Dim highCutoff As Int32 = lowCutoff + transitionBandCount
    ' The taper must end at or before toIndex, so the clearing loop below never runs backwards.
    If highCutoff > toIndex Then
      Throw New ArgumentOutOfRangeException("toIndex", toIndex, "Maximum frequency must exceed the filter frequency plus half the transition band.")
    End If

    ' Capping toIndex at N \ 2 keeps the forward index and its mirror from crossing, so no bin is
    ' scaled or cleared twice.
    If toIndex > elementCount \ 2 Then
      Throw New ArgumentOutOfRangeException("toIndex", toIndex, "Maximum frequency must be lower than half the spectrum.")
    End If

    ' theta advances by pi / 2 divided by the band width for each bin. Over the band it runs from
    ' 0 to just under pi / 2, so the weight 0.5 * (1 + cos(theta)) falls from 1 toward 0.5.
    ' Example: a band of 4 gives weights 1, 0.962, 0.854 and 0.691.
    Dim increment As Double = Math.PI / 2 / Convert.ToSingle(transitionBandCount)
    Dim hamming As Double
    Dim theta As Double = 0
    Dim index As Int32 = lowCutoff
    ' lastIndex walks down from N - lowCutoff while index walks up. Each positive-frequency bin
    ' and its negative-frequency partner therefore get the same factor, which keeps conjugate
    ' symmetry.
    Dim lastIndex As Int32 = elementCount - index

    ' ramp values
    Do Until index >= highCutoff
      ' Both the real and the imaginary part of a bin are multiplied by one weight, so the bin's
      ' phase is unchanged and only its magnitude shrinks.
      hamming = 0.5 * (1 + Math.Cos(theta))
      reals(index) *= hamming      ' taper a data point 
      imaginaries(index) *= hamming ' taper a data point 
      reals(lastIndex) *= hamming  ' taper a data point on the other side
      imaginaries(lastIndex) *= hamming
      theta += increment
      index += 1      ' increment index
      lastIndex -= 1    ' decrement index
    Loop

    ' zero frequencies after 'To' frequency; 
    ' zero also maintains the conjugate symmetry.
    Do Until index >= toIndex
      ' This clears bins from highCutoff up to toIndex - 1 and their mirrors, and leaves bin
      ' toIndex itself alone. Example: N = 16, frequency 5 and band 4 taper bins 3 to 6 together
      ' with 13 to 10, clear bin 7 with bin 9, and leave bin 8 as it was.
      reals(index) = 0.0
      imaginaries(index) = 0.0
      reals(lastIndex) = 0 ' take care of the other side
      imaginaries(lastIndex) = 0
      index += 1      ' increment index
      lastIndex -= 1    ' decrement index
    Loop

    ' The method either throws or returns True; there is no path that returns False.
    Return True

  End Function

  ''' <summary>Zaps the low frequencies.</summary>
  ''' <remarks>This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry. This is in contrast to the scheme used in 
  ''' <see cref="GetFrequencies">GetFrequencies</see>, which assumes negative frequencies
  ''' from n/2 to n and the transform is as a real transform. <p>
  ''' </p><p>
  ''' The input taper filter frequency is given as a frequency index, 
  ''' ranging from 0 to 2*(N-1). For frequency less then hf=Sample rate/(2N-1),
  ''' where N is the time series length, be in the filter range, the frequency 
  ''' variable must be larger than N*hf which equals he Nyquist frequency. 
  ''' Filtered frequencies must be < M, where M = (N/2) + 1.</p>
  ''' </remarks>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal. The value
  ''' should not exceed N/2 and should be larger than the minimum fundamental frequency
  ''' of hf = Sampling rate/(2N-2) and should include the filter transition band 
  ''' around the filter frequency:
  ''' <c>(frequency * transitionBandCount) greater or equal to transitionBandCount</c>.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions. Larger values provide greater filter tapering and
  ''' thus better attenuation.</param>
  ''' <param name="reals">Specifies an array containing the frequencies.</param>
  ''' <param name="imaginaries">Specifies an array containing also the frequencies.</param>
  Public Shared Function LowPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal reals As Double(), ByVal imaginaries As Double()) As Boolean

    ' The arrays are checked here as well, because reals.Length is read before delegating.
    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' toIndex defaults to N \ 2, so every bin above the taper is cleared up to, but not including,
    ' the middle bin.
    Return LowPassTaper(frequency, transitionBandCount, reals.Length \ 2, reals, imaginaries)

  End Function

  ''' <summary>Zaps the high frequencies.</summary>
  ''' <remarks>
  ''' This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry. This is in contrast to the scheme used in <see cref="GetFrequencies">GetFrequencies</see>, which assumes negative frequencies
  ''' from n/2 to n and the transform is as a real transform. 
  ''' </remarks>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal. The value
  ''' should not exceed N/2 and should be larger than the minimum fundamental frequency
  ''' of hf = Sampling rate/(2N-2) and should include the filter transition band 
  ''' around the filter frequency:
  ''' <c>(frequency * transitionBandCount) greater or equal to transitionBandCount</c>.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions. Larger values provide greater filter tapering and
  ''' thus better attenuation.</param>
  ''' <param name="fromIndex">Specifies the low pass point starting index.</param>
  ''' <param name="reals">Specifies an array containing amplitudes to filter.</param>
  ''' <param name="imaginaries">Specifies an array containing amplitudes to filter.</param>
  Private Shared Function HighPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal fromIndex As Int32, ByVal reals As Double(), ByVal imaginaries As Double()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' The taper occupies bins lowCutoff to highCutoff - 1, placed around the cut-off exactly as in
    ' LowPassTaper, including the odd-band rounding.
    Dim lowCutoff As Int32 = frequency - transitionBandCount \ 2

    Dim highCutoff As Int32 = lowCutoff + transitionBandCount

    ' This is equivalent to requiring fromIndex <= lowCutoff, so the clearing range is never
    ' negative and lowCutoff is never below zero. Example: frequency 205, band 10 and fromIndex
    ' 154 pass because 154 + 5 <= 205.
    If fromIndex + transitionBandCount \ 2 > frequency Then
      Throw New ArgumentOutOfRangeException("fromIndex", fromIndex, "Frequency must exceed the minimum frequency plus half the transition band.")
    End If

    Dim elementCount As Int32 = reals.Length
    ' The taper must end at or below N \ 2, so its mirror indices stay on the negative-frequency
    ' side and never meet the forward ones.
    If highCutoff > elementCount \ 2 Then
      Throw New ArgumentOutOfRangeException("frequency", frequency, "Filter frequency plus half transition band must be lower than half the spectrum.")
    End If

    ' Bin 0 has no mirror, because N - 0 lies past the end of the array. It is therefore cleared
    ' on its own, and the paired loops start at bin 1. Clearing it also zeroes the mean of the
    ' inverse transform.
    If fromIndex = 0 Then
      ' zero the very first point, the DC point
      reals(fromIndex) = 0
      imaginaries(fromIndex) = 0
      fromIndex += 1
    End If

    ' set last index:
    Dim lastIndex As Int32 = elementCount - fromIndex

    ' zero values
    Do Until fromIndex >= lowCutoff
      ' Everything below the taper is cleared, both the positive bins and their mirrors. With a
      ' nonzero fromIndex, bins below fromIndex are left untouched, which is what the band-reject
      ' split relies on.
      reals(fromIndex) = 0.0
      imaginaries(fromIndex) = 0.0
      reals(lastIndex) = 0 ' take care of the other side
      imaginaries(lastIndex) = 0
      fromIndex += 1
      lastIndex -= 1
    Loop

    ' taper values
    Dim hamming As Double
    Dim theta As Double = Math.PI / 2
    ' more efficient method, assumes that the frequency + half the transition band  < maximumIndex
    Dim increment As Double = Math.PI / 2 / Convert.ToSingle(transitionBandCount)
    Do Until fromIndex >= highCutoff
      hamming = 0.5 * (1 + Math.Cos(theta))
      ' Bins at highCutoff and above are not visited, so they pass through unchanged.
      reals(fromIndex) *= hamming      ' taper a data point 
      imaginaries(fromIndex) *= hamming ' taper a data point 
      reals(lastIndex) *= hamming  ' taper a data point on the other side
      imaginaries(lastIndex) *= hamming ' taper a data point 
      theta -= increment
      fromIndex += 1
      lastIndex -= 1
    Loop

    Return True

  End Function

  ''' <summary>Zaps the low frequencies.</summary>
  ''' <remarks>This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry. This is in contrast to the scheme used in 
  ''' <see cref="GetFrequencies">GetFrequencies</see>, which assumes negative frequencies
  ''' from n/2 to n and the transform is as a real transform. <p>
  ''' </p><p>
  ''' The input taper filter frequency is given as a frequency index, 
  ''' ranging from 0 to 2*(N-1). For frequency less then hf=Sample rate/(2N-1),
  ''' where N is the time series length, be in the filter range, the frequency 
  ''' variable must be larger than N*hf which equals he Nyquist frequency. 
  ''' Filtered frequencies must be < M, where M = (N/2) + 1.</p>
  ''' </remarks>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal. The value
  ''' should not exceed N/2 and should be larger than the minimum fundamental frequency
  ''' of hf = Sampling rate/(2N-2) and should include the filter transition band 
  ''' around the filter frequency:
  ''' <c>(frequency * transitionBandCount) greater or equal to transitionBandCount</c>.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions. Larger values provide greater filter tapering and
  ''' thus better attenuation.</param>
  ''' <param name="reals">Specifies an array containing the frequencies.</param>
  ''' <param name="imaginaries">Specifies an array containing also the frequencies.</param>
  Private Shared Function HighPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal reals As Double(), ByVal imaginaries As Double()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' A fromIndex of 0 starts the clearing at DC, so every bin below the taper is removed.
    Return HighPassTaper(frequency, transitionBandCount, 0, reals, imaginaries)

  End Function

  ''' <summary>Zaps the low frequencies.</summary>
  ''' <remarks>This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry. This is in contrast to the scheme used in 
  ''' <see cref="GetFrequencies">GetFrequencies</see>, which assumes negative frequencies
  ''' from n/2 to n and the transform is as a real transform. </remarks>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal. The value
  ''' should not exceed N/2 and should be larger than the minimum fundamental frequency
  ''' of hf = Sampling rate/(2N-2) and should include the filter transition band 
  ''' around the filter frequency:
  ''' <c>(frequency * transitionBandCount) greater or equal to transitionBandCount</c>.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions. Larger values provide greater filter tapering and
  ''' thus better attenuation.</param>
  ''' <param name="reals">Specifies an array containing the frequencies.</param>
  ''' <param name="imaginaries">Specifies an array containing also the frequencies.</param>
  Public Shared Function LowPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal reals As Single(), ByVal imaginaries As Single()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' This Single-precision overload has the same default toIndex of N \ 2 as the Double one.
    Return LowPassTaper(frequency, transitionBandCount, reals.Length \ 2, reals, imaginaries)

  End Function

  ''' <summary>Zaps the low frequencies.</summary>
  ''' <remarks>This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry. This is in contrast to the scheme used in 
  ''' <see cref="GetFrequencies">GetFrequencies</see>, which assumes negative frequencies
  ''' from n/2 to n and the transform is as a real transform. </remarks>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal. The value
  ''' should not exceed N/2 and should be larger than the minimum fundamental frequency
  ''' of hf = Sampling rate/(2N-2) and should include the filter transition band 
  ''' around the filter frequency:
  ''' <c>(frequency * transitionBandCount) greater or equal to transitionBandCount</c>.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions. Larger values provide greater filter tapering and
  ''' thus better attenuation.</param>
  ''' <param name="toIndex">Specifies the ramp ending index.</param>
  ''' <param name="reals">Specifies an array containing the frequencies.</param>
  ''' <param name="imaginaries">Specifies an array containing also the frequencies.</param>
  Public Shared Function LowPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal toIndex As Int32, ByVal reals As Single(), ByVal imaginaries As Single()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' The steps and limits match the Double overload with toIndex. Each product with the Double
    ' weight is narrowed back to Single when it is assigned.
    Dim lowCutoff As Int32 = frequency - transitionBandCount \ 2
    If lowCutoff <= 0 Then
      Throw New ArgumentOutOfRangeException("frequency", frequency, "Filter frequency minus half the transition band must exceed zero.")
    End If

    Dim highCutoff As Int32 = lowCutoff + transitionBandCount
    If highCutoff > toIndex Then
      Throw New ArgumentOutOfRangeException("toIndex", toIndex, "Maximum frequency must exceed the filter frequency plus half the transition band.")
    End If

    Dim elementCount As Int32 = reals.Length
    If toIndex > elementCount \ 2 Then
      Throw New ArgumentOutOfRangeException("toIndex", toIndex, "Maximum frequency must be lower than half the spectrum.")
    End If

    Dim increment As Double = Math.PI / 2 / Convert.ToSingle(transitionBandCount)
    Dim hamming As Double
    Dim theta As Double = 0
    Dim index As Int32 = lowCutoff
    ' The mirror index starts at N - lowCutoff and stays above N \ 2 while index stays below
    ' toIndex.
    Dim lastIndex As Int32 = elementCount - index

    ' taper values
    Do Until index >= highCutoff
      hamming = 0.5 * (1 + Math.Cos(theta))
      reals(index) *= hamming      ' taper a data point 
      imaginaries(index) *= hamming ' taper a data point 
      reals(lastIndex) *= hamming  ' taper a data point on the other side
      imaginaries(lastIndex) *= hamming
      theta += increment
      index += 1      ' increment index
      lastIndex -= 1    ' decrement index
    Loop

    ' zero values
    Do Until index >= toIndex
      ' As in the Double overload, bin toIndex itself is left unchanged.
      reals(index) = 0.0
      imaginaries(index) = 0.0
      reals(lastIndex) = 0 ' take care of the other side
      imaginaries(lastIndex) = 0
      index += 1      ' increment index
      lastIndex -= 1    ' decrement index
    Loop

    Return True

  End Function

  ''' <summary>Zaps the high frequencies.</summary>
  ''' <remarks>
  ''' This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry. This is in contrast to the scheme used in <see cref="GetFrequencies">GetFrequencies</see>, which assumes negative frequencies
  ''' from n/2 to n and the transform is as a real transform. </remarks>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal. The value
  ''' should not exceed N/2 and should be larger than the minimum fundamental frequency
  ''' of hf = Sampling rate/(2N-2) and should include the filter transition band 
  ''' around the filter frequency:
  ''' <c>(frequency * transitionBandCount) greater or equal to transitionBandCount</c>.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions. Larger values provide greater filter tapering and
  ''' thus better attenuation.</param>
  ''' <param name="fromIndex">Specifies the low pass point starting index.</param>
  ''' <param name="reals">Specifies an array containing amplitudes to filter.</param>
  ''' <param name="imaginaries">Specifies an array containing amplitudes to filter.</param>
  Private Shared Function HighPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal fromIndex As Int32, ByVal reals As Single(), ByVal imaginaries As Single()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' This is the Single-precision twin of the Double HighPassTaper, with the same checks and bin
    ' ranges.
    Dim lowCutoff As Int32 = frequency - transitionBandCount \ 2

    Dim highCutoff As Int32 = lowCutoff + transitionBandCount

    If fromIndex + transitionBandCount \ 2 > frequency Then
      Throw New ArgumentOutOfRangeException("fromIndex", fromIndex, "Frequency must exceed the minimum frequency plus half the transition band.")
    End If

    Dim elementCount As Int32 = reals.Length
    If highCutoff > elementCount \ 2 Then
      Throw New ArgumentOutOfRangeException("frequency", frequency, "Filter frequency plus half transition band must be lower than half the spectrum.")
    End If

    ' The DC bin is again cleared separately, because it has no mirror inside the array.
    If fromIndex = 0 Then
      ' zero the very first point, the DC point
      reals(fromIndex) = 0
      imaginaries(fromIndex) = 0
      fromIndex += 1
    End If

    ' set last index:
    Dim lastIndex As Int32 = elementCount - fromIndex

    ' zero values
    Do Until fromIndex >= lowCutoff
      reals(fromIndex) = 0.0
      imaginaries(fromIndex) = 0.0
      reals(lastIndex) = 0 ' take care of the other side
      imaginaries(lastIndex) = 0
      fromIndex += 1
      lastIndex -= 1
    Loop

    ' taper values
    Dim hamming As Double
    Dim theta As Double = Math.PI / 2
    ' more efficient method, assumes that the frequency + half the transition band  < maximumIndex
    Dim increment As Double = Math.PI / 2 / Convert.ToSingle(transitionBandCount)
    Do Until fromIndex >= highCutoff
      hamming = 0.5 * (1 + Math.Cos(theta))
      reals(fromIndex) *= hamming      ' taper a data point 
      imaginaries(fromIndex) *= hamming ' taper a data point 
      reals(lastIndex) *= hamming  ' taper a data point on the other side
      imaginaries(lastIndex) *= hamming ' taper a data point 
      theta -= increment
      fromIndex += 1
      lastIndex -= 1
    Loop

    Return True

  End Function

  ''' <summary>Zaps the high frequencies.</summary>
  ''' <remarks>This filter only tapers the array on both sides of the Nyquist frequency.
  ''' Negative frequencies i.e.; from N/2+1 to N-1 are assumed to be negative, thus showing
  ''' conjugate symmetry.</remarks>
  ''' <param name="frequency">Specifies the frequency to which to filter the signal.</param>
  ''' <param name="transitionBandCount">Specifies the number of points over which the filter
  ''' transitions.</param>
  ''' <param name="reals">Specifies an array containing amplitudes to filter.</param>
  ''' <param name="imaginaries">Specifies an array containing amplitudes to filter.</param>
  Private Shared Function HighPassTaper(ByVal frequency As Int32, ByVal transitionBandCount As Int32, ByVal reals As Single(), ByVal imaginaries As Single()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If

    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' As in the Double overload, fromIndex 0 makes the clearing start at DC.
    Return HighPassTaper(frequency, transitionBandCount, 0, reals, imaginaries)

  End Function

#End Region

  ''' <summary>Validates the filter parameters.</summary>
  ''' <returns>True if filter parameters are valid.</returns>
  Public Function ValidateFilterFrequencies() As Boolean
    ' SamplingRate is assigned only by Taper. When called before any Taper, this sees zero and
    ' fails the sampling-rate check.
    Dim vo As ValidationOutcome = TaperFilter.ValidateFilterFrequencies(_filterType, SamplingRate, LowFrequency, HighFrequency, TransitionBand)
    If vo.Validated Then
      ' _statusMessage is written only here, so StatusMessage always describes the latest
      ' validation.
      _statusMessage = String.Empty
      Return True
    Else
      _statusMessage = vo.FailureReason
      Return False
    End If
  End Function

  ''' <summary>Tapers the spectrum in the zoom range.</summary>
  ''' <remarks> The input taper filter frequency is given as a frequency index, 
  ''' ranging from 0 to 2*(N-1). For frequency less then hf=Sample rate/(2N-1),
  ''' where N is the time series length, be in the filter range, the frequency 
  ''' variable must be larger than N*hf which equals he Nyquist frequency. 
  ''' Filtered frequencies must be < M, where M = (N/2) + 1.</remarks>
  ''' <param name="samplingRate"></param>
  ''' <param name="reals"></param>
  ''' <param name="imaginaries"></param>
  ''' <history>
  ''' Based on "The Fast Fourier Transform and Its Application to
  ''' Lomb normalized Periodogram".
  ''' </history>
  Public Function Taper(ByVal samplingRate As Double, ByVal reals As Double(), ByVal imaginaries As Double()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If
    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' Both values must be stored before validation and before FrequencyIndex, which reads them.
    ' The series length is taken to be the full array length N.
    _samplingRate = samplingRate
    _timeSeriesLength = reals.Length

    ' validate the filter frequency.
    If Not Me.ValidateFilterFrequencies Then
      ' Invalid settings stop here with the validation message, before any bin is changed, so a
      ' rejected call leaves both arrays untouched.
      Throw New BaseException(StatusMessage)
    End If

    Dim middleFrequency As Double

    Select Case _filterType
      Case TaperFilterType.BandPass
        ' Band-pass first clears and tapers below LowFrequency, then clears and tapers above
        ' HighFrequency, keeping the band between them. The transition band is converted to bins
        ' the same way as the frequencies.
        HighPassTaper(FrequencyIndex(LowFrequency), FrequencyIndex(Me.TransitionBand), _
                      reals, imaginaries)
        LowPassTaper(FrequencyIndex(HighFrequency), FrequencyIndex(Me.TransitionBand), _
                     reals, imaginaries)
      Case TaperFilterType.BandReject
        ' The stop band is split at its midpoint bin. The low-pass half tapers at LowFrequency and
        ' clears up to the midpoint; the high-pass half clears from the midpoint and tapers at
        ' HighFrequency. Example: at 1000 samples per second over 1024 samples, 100, 200 and band
        ' 10 give bins 102, 205 and 10 with midpoint 154. Bins 97 to 106 taper, 107 to 199 clear
        ' and 200 to 209 taper.
        middleFrequency = (LowFrequency + HighFrequency) / 2
        LowPassTaper(FrequencyIndex(LowFrequency), FrequencyIndex(Me.TransitionBand), _
                     FrequencyIndex(middleFrequency), reals, imaginaries)
        HighPassTaper(FrequencyIndex(HighFrequency), FrequencyIndex(Me.TransitionBand), _
                      FrequencyIndex(middleFrequency), reals, imaginaries)
      Case TaperFilterType.HighPass
        ' A high-pass filter cuts at HighFrequency, the same field that validation checks for this
        ' type.
        HighPassTaper(FrequencyIndex(HighFrequency), FrequencyIndex(Me.TransitionBand), _
                      reals, imaginaries)
      Case TaperFilterType.LowPass
        ' A low-pass filter cuts at LowFrequency, the field that validation checks for this type.
        LowPassTaper(FrequencyIndex(LowFrequency), FrequencyIndex(Me.TransitionBand), _
                     reals, imaginaries)
      Case TaperFilterType.None
        ' None leaves both arrays exactly as supplied.
        Return True
    End Select
    Return True

  End Function

  ''' <summary>Tapers the spectrum in the zoom range.</summary>
  ''' <remarks>The input taper filter frequency is given as a frequency index, 
  ''' ranging from 0 to 2*(N-1). For frequency less then hf=Sample rate/(2N-1),
  ''' where N is the time series length, be in the filter range, the frequency 
  ''' variable must be larger than N*hf which equals he Nyquist frequency. 
  ''' Filtered frequencies must be less than M, where M = (N/2) + 1.
  ''' </remarks>
  ''' <param name="samplingRate"></param>
  ''' <param name="reals"></param>
  ''' <param name="imaginaries"></param>
  Public Function Taper(ByVal samplingRate As Double, ByVal reals As Single(), ByVal imaginaries As Single()) As Boolean

    If reals Is Nothing Then
      Throw New ArgumentNullException("reals")
    End If
    If imaginaries Is Nothing Then
      Throw New ArgumentNullException("imaginaries")
    End If

    ' This overload uses the same bin conversions as the Double Taper, but no
    ' ValidateFilterFrequencies call runs first. Out-of-range settings are caught only by the
    ' argument checks in FrequencyIndex and the taper routines, and those checks may fire after
    ' one taper has already changed the arrays.
    _samplingRate = samplingRate
    _timeSeriesLength = reals.Length

    Dim middleFrequency As Double

    Select Case _filterType
      Case TaperFilterType.BandPass
        HighPassTaper(FrequencyIndex(LowFrequency), FrequencyIndex(Me.TransitionBand), _
                      reals, imaginaries)
        LowPassTaper(FrequencyIndex(HighFrequency), FrequencyIndex(Me.TransitionBand), _
                     reals, imaginaries)
      Case TaperFilterType.BandReject
        ' This uses the same midpoint split as the Double overload, so the two Single tapers meet
        ' at the midpoint bin.
        middleFrequency = (LowFrequency + HighFrequency) / 2
        LowPassTaper(FrequencyIndex(LowFrequency), FrequencyIndex(Me.TransitionBand), _
                     FrequencyIndex(middleFrequency), reals, imaginaries)
        HighPassTaper(FrequencyIndex(HighFrequency), FrequencyIndex(Me.TransitionBand), _
                      FrequencyIndex(middleFrequency), reals, imaginaries)
      Case TaperFilterType.HighPass
        HighPassTaper(FrequencyIndex(HighFrequency), FrequencyIndex(Me.TransitionBand), _
                      reals, imaginaries)
      Case TaperFilterType.LowPass
        LowPassTaper(FrequencyIndex(LowFrequency), FrequencyIndex(Me.TransitionBand), _
                     reals, imaginaries)
      Case TaperFilterType.None
        Return True
    End Select
    Return True

  End Function

#End Region

#Region " PROPERTIES "

  Private _filterType As TaperFilterType
  ''' <summary>Gets or sets the filter type for this instance.</summary>
  Public Property FilterType() As TaperFilterType
    Get
      Return _filterType
    End Get
    Set(ByVal Value As TaperFilterType)
      _filterType = Value
    End Set
  End Property

  ''' <summary>
  ''' This is the cut-off for LowPass and the lower edge for BandPass and BandReject. HighPass
  ''' ignores it.
  ''' </summary>
  Private _lowFrequency As Double
  ''' <summary>Gets or sets the low pass filter frequency.</summary>
  Public Property LowFrequency() As Double
    Get
      Return _lowFrequency
    End Get
    Set(ByVal Value As Double)
      _lowFrequency = Value
    End Set
  End Property

  ''' <summary>
  ''' This is the cut-off for HighPass and the upper edge for BandPass and BandReject. LowPass
  ''' ignores it.
  ''' </summary>
  Private _highFrequency As Double
  ''' <summary>Gets or sets the high pass filter frequency.</summary>
  Public Property HighFrequency() As Double
    Get
      Return _highFrequency
    End Get
    Set(ByVal Value As Double)
      _highFrequency = Value
    End Set
  End Property

  ''' <summary>
  ''' The band is given in the same units as the frequencies, and Taper converts it to bins with
  ''' FrequencyIndex. Example: 10 at 1000 samples per second over 1024 samples gives 10 bins.
  ''' </summary>
  Private _transitionBand As Double
  ''' <summary>Gets or sets the number of bins used by the transition frequency band.</summary>
  Public Property TransitionBand() As Double
    Get
      Return _transitionBand
    End Get
    Set(ByVal Value As Double)
      ' The lower limit applies only when the property is set; the field itself starts at zero.
      If Value < 2 Then
        Throw New ArgumentOutOfRangeException("Value", Value, "Transition range must exceed 2.")
      End If
      _transitionBand = Value
    End Set
  End Property

  ''' <summary>
  ''' This has no setter and is assigned only by Taper, from its argument.
  ''' </summary>
  Private _samplingRate As Double
  ''' <summary>Gets the sampling rate used for generating the filter values.</summary>
  Private ReadOnly Property SamplingRate() As Double
    Get
      Return _samplingRate
    End Get
  End Property

  ''' <summary>
  ''' This is Nothing until the instance ValidateFilterFrequencies first runs.
  ''' </summary>
  Private _statusMessage As String
  ''' <summary>Reports the status of parameter settings.</summary>
  ''' <remarks>Call <see cref="ValidateFilterFrequencies">
  ''' validate frequencies</see> to make sure that parameter values are acceptable.</remarks>
  Public ReadOnly Property StatusMessage() As String
    Get
      Return _statusMessage
    End Get
  End Property

  ''' <summary>
  ''' This holds the full array length of the last spectrum passed to Taper.
  ''' </summary>
  Private _timeSeriesLength As Int32
  ''' <summary>Returns the length of the filtered time series.</summary>
  Private ReadOnly Property TimeSeriesLength() As Int32
    Get
      Return _timeSeriesLength
    End Get
  End Property

#End Region

End Class
