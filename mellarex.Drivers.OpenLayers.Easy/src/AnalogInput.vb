Imports System.ComponentModel

''' <summary>
''' Analog input control over the inherited Subsystem. Open sets A/D defaults, and the
''' six-argument Configure then sets range, continuous dataflow, clock rate, channel and gain
''' lists, and buffers. Start sizes the per-channel arrays, and OnBufferDone handles each finished
''' buffer, filling raw readings, voltages and, optionally, mean and deviation into those arrays.
''' IsRetrieveReadings, IsRetrieveVoltages and IsCalculateMeanSigma must be set before Start,
''' because Start sizes only the arrays those flags request.
''' </summary>
<Description("Open Layers Easy Analog Input - Windows Forms Custom Control")> _
Public Class AnalogInput

  Inherits Subsystem

#Region " COMPONENT FACTORY "

#Region " COMPONENT MODEL "

      ''' <summary>
      ''' InitializeComponent only creates the components container released by the designer
      ''' Dispose.
      ''' </summary>
      Public Sub New()
          MyBase.New()

          'This call is required by the Windows Form Designer.
          InitializeComponent()

          'Add any initialization after the InitializeComponent() call.

      End Sub

#End Region

#End Region

      ''' <summary>
      ''' Walks the board's gain table from index 0 and keeps the last gain whose full scale,
      ''' MaxRange divided by the gain, still exceeds range. It stops at the first gain that does
      ''' not. Example: MaxRange 10, gains 1, 2, 4, 8, range 3: 10 and 5 exceed 3, 2.5 does not,
      ''' so gain 2 is chosen. If index 0 already fails, index 0 is kept. The walk finds the
      ''' largest fitting gain only when GainValues is ascending. The result goes to both Gain and
      ''' GainList(channelIndex).
      ''' </summary>
      Public Sub ApplyMaximumGain(ByVal channelIndex As Int16, ByVal range As Single)
          With Me.AcquisitionControl

              ' Apply the gain index
              Dim gainIndex As Int16 = 0
              Dim i As Int16
              For i = 0 To .numGains - 1
                  ' The comparison is strict: a range equal to a full scale rejects that gain,
                  ' so range 5 with MaxRange 10 rejects gain 2 and keeps gain 1.
                  If range < (.MaxRange / .get_GainValues(i)) Then
                      ' Save the new gain index
                      gainIndex = i
                  Else
                      Exit For
                  End If
              Next i
              ' set the gain
              Me.Gain = .get_GainValues(gainIndex)
              '
              ' Put the gain value and index on the list
              '
              .set_GainList(channelIndex, Me.Gain)

          End With
      End Sub

      ''' <summary>Opens the specified board.</summary>
      ''' <param name="boardName">The string board Name.</param>
      Public Function Open(ByVal boardName As String) As Boolean

          ' A missing name throws before the base open, so False can only come from the board
          ' itself.
          If boardName Is Nothing OrElse boardName.Length = 0 Then
              Throw New System.InvalidOperationException("Failed opening a board because the board name was not specified.")
          End If

          ' Every default below is applied only after a successful base open.
          If MyBase.Open(boardName) Then

              ' set the subsystem type
              Me.AcquisitionControl.SubSysType = SubsystemType.AnalogToDigital

              ' set default subsystem element
              Me.AcquisitionControl.SubSysElement = 0

              ' default to single ended
              If Me.ChannelType = ChannelType.SingleEnded Then
                  ' The current ChannelType is kept when the board reports that capability as
                  ' nonzero; otherwise it switches to the other type. Capability results are
                  ' compared with ErrorCode.None, which is 0.
                  If Me.Capability(SubsystemCapability.SingleEnded) <> ErrorCode.None Then
                      Me.ChannelType = ChannelType.SingleEnded
                  Else
                      Me.ChannelType = ChannelType.Differential
                  End If
              Else
                  If Me.Capability(SubsystemCapability.Differential) <> ErrorCode.None Then
                      Me.ChannelType = ChannelType.Differential
                  Else
                      Me.ChannelType = ChannelType.SingleEnded
                  End If
              End If

              ' set the default channel type.
              If Me.Capability(SubsystemCapability.Differential) <> ErrorCode.None Then
                  ' Reached when differential is reported, so it takes precedence when the board
                  ' supports both. When neither is reported, the subsystem's channel type is
                  ' left as it was.
                  Me.AcquisitionControl.ChannelType = ChannelType.Differential
              ElseIf Me.Capability(SubsystemCapability.SingleEnded) <> ErrorCode.None Then
                  Me.AcquisitionControl.ChannelType = ChannelType.SingleEnded
              End If

              ' set the frequency to the maximum allowed
              Me.AcquisitionControl.Frequency = Me.MaxThroughput

              ' set default clock source
              Me.AcquisitionControl.ClockSource = 0

              ' set the gain to 1
              Me.Gain = 1.0

              ' set the channel to 0
              Me.ChannelNumber = 0

          End If

          ' IsOpen is returned rather than the base result, so the value reflects the subsystem
          ' after the defaults are written.
          Return Me.IsOpen

      End Function

      ''' <summary>Set the analog channels parameters for a single read. </summary>
      Public Sub Configure(ByVal channelNumber As Integer, ByVal gain As Double)

          ' set the gain
          Me.Gain = gain

          ' set the channel
          Me.ChannelNumber = channelNumber

          ' Configure the Subsystem for single-value data transfer.
          Me.AcquisitionControl.DataFlow = Dataflow.SingleValue

          ' config the subsystem
          Me.AcquisitionControl.Config()

      End Sub

      ''' <summary>Configures the analog input parameters.</summary>
      ''' <param name="bufferCount">The integer buffer Count.</param>
      ''' <param name="sampleCount">The integer buffer size.</param>
      ''' <param name="firstChannel">The starting channel number.</param>
      ''' <param name="channelCount">The number of scanning channels.</param>
      ''' <param name="samplingRate">The channel scanning rate.</param>
      ''' <param name="voltageRange">The maximum quantized voltage</param>
      ''' <remarks>This method configures each one of the selected lists. Make 
      ''' sure that the subsystem is not busy when you call this method.
      ''' </remarks>
      Public Sub Configure(ByVal bufferCount As Integer, ByVal sampleCount As Integer, _
                                    ByVal firstChannel As Int16, ByVal channelCount As Int16, _
                                    ByVal samplingRate As Single, ByVal voltageRange As Single)

          ' assume equal gains
          Me._isEqualGains = True

          ' clear any errors 
          Me.AcquisitionControl.ClearError()

          ' default to single ended
          If Me.ChannelType = ChannelType.SingleEnded Then
              ' Repeats Open's channel-type check, so a type changed since Open is checked
              ' against the board's capabilities again.
              If Me.Capability(SubsystemCapability.SingleEnded) <> ErrorCode.None Then
                  Me.ChannelType = ChannelType.SingleEnded
              Else
                  Me.ChannelType = ChannelType.Differential
              End If
          Else
              If Me.Capability(SubsystemCapability.Differential) <> ErrorCode.None Then
                  Me.ChannelType = ChannelType.Differential
              Else
                  Me.ChannelType = ChannelType.SingleEnded
              End If
          End If

          ' Note: examples of single-ended and differential channels range
          '       are -5 to +10, 0 to +10
          '       In general, cards that don't support differential mode have low-dynamic
          '       range inputs.  Moderate range inputs are sometimes used for both 
          '       differential and single-ended cards.  Finally, high dynamic range requires
          '       differential mode to assure good common mode rejection.

          ' select the bipolar range
          If Me.IsBipolarRange Then

              ' If the range is bipolar get the bipolar index
              ' use the minimum bipolar range
              Me.AcquisitionControl.Range = 0

          ElseIf Not Me.IsBipolarRange AndAlso Me.AcquisitionControl.numRanges <= 1 Then

              ' if unipolar range and only one range, select first range
              Me.AcquisitionControl.Range = 0

          Else

              ' If the range is unipolar
              ' use the first unipolar range
              Me.AcquisitionControl.Range = 1

          End If

          ' set the default dataflow to continuous
          Me.Dataflow = Dataflow.Continuous

          ' use continuous mode
          Me.WrapMode = WrapMode.None

          ' use DMA if possible
          If Me.Capability(SubsystemCapability.NumberOfDmaChannels) > 0 Then
              ' DMA is turned on whenever the board reports at least one DMA channel. Otherwise
              ' DmaUsage keeps its earlier value.
              Me.AcquisitionControl.DmaUsage = 1
          Else
              ' no DMA required
          End If

          ' triggered Scan requires an external clock source.
          ' otherwise, consider it is equal to the channel scanning rate.
          If Me.Capability(SubsystemCapability.TriggeredScan) > 0 Then

              ' if triggered scan available
              Me.AcquisitionControl.TriggeredScan = 1

              ' set the multiscan counter
              Me.AcquisitionControl.MultiScanCount = 1

              ' assume internal retrigger
              Me.AcquisitionControl.RetriggerMode = 0

              ' set retrigger frequency
              Me.AcquisitionControl.RetriggerFreq = samplingRate

              ' set the sampling frequency
              Me.Frequency = 100.0! * samplingRate

          Else

              ' no triggered scan available
              Me.AcquisitionControl.TriggeredScan = 0

              ' With triggered scan, the branch above runs the conversion clock at 100 times
              ' samplingRate and retriggers at samplingRate: 1000 Hz gives a 100000 Hz clock.
              ' Without it, simultaneous sample-and-hold converts every channel on one tick, so
              ' the per-channel rate is used as is.
              If Me.Capability(SubsystemCapability.SimultaneousSampleHold) > 0 Then
                  Me.Frequency = samplingRate
              Else

                  ' Channels are converted one after another, so the clock must cover all of
                  ' them: 1000 Hz per channel on 4 channels runs at 4000 Hz.
                  Me.Frequency = samplingRate * channelCount

              End If

          End If

          ' assign the number of columns
          Me.ChannelCount = channelCount

          ' Put the channel list and get the gain for each
          Dim i As Int16
          ' Channels are listed consecutively from firstChannel: firstChannel 2 and channelCount
          ' 3 list 2, 3, 4. Each entry gets its gain from ApplyMaximumGain with the same
          ' voltageRange, so all entries end with the same gain, consistent with _isEqualGains
          ' being set True above. A channelCount of 0 skips the loop.
          For i = 0 To channelCount - 1

              ' set the channel list
              Me.AcquisitionControl.set_ChannelList(i, firstChannel + i)

              ' set the gain list
              ' configure gain; assuming that all channels using the same gain
              ' Set the maximum gain depending on the range.
              Me.ApplyMaximumGain(i, voltageRange)

          Next i

          ' sets buffer count
          ' Welch method averaging
          ' Note: when 'number-of-buffers' is set to 'use many', the buffer
          ' count is set to 0, otherwise set the number of buffers.
          ' Set the buffer count
          Me.SampleCount = sampleCount
          ' BufferSize is channelCount times sampleCount: 4 channels by 500 samples gives 2000
          ' values per buffer. Old buffers are freed before Manager allocates BufferCount new
          ' ones of that size. Config runs last so the subsystem sees the final lists and
          ' buffers.
          Me.BufferCount = bufferCount

          ' set the size
          Me.BufferSize = channelCount * sampleCount

          ' Free buffers
          Me.FreeBuffers()

          ' Allocate buffers
          Manager.AllocatedBuffers(Me, Me.BufferCount, Me.BufferSize)

          ' config the subsystem
          Me.AcquisitionControl.Config()

      End Sub

      ''' <summary>
      ''' Enables triggered scan if initially configured.
      ''' </summary>
      Public Shadows Sub Start()

          Dim channelIndex As Int32

          ' Shadows hides the base Start, so a call through a Subsystem-typed reference skips
          ' this sizing. Each array is ChannelCount rows of SampleCount values, 4 by 500 for
          ' example. ReDim without Preserve discards the data from any earlier run.
          If Me.IsRetrieveReadings Then

              ' Dimension the channel-sample data buffers
              ReDim Me._readings(0 To Me.ChannelCount - 1)
              For channelIndex = 0 To Me.ChannelCount - 1
                  ReDim Me._readings(channelIndex)(0 To Me.SampleCount - 1)
              Next

          End If

          ' The voltage path also needs a voltage buffer of BufferSize values obtained through
          ' Manager.
          If Me._isRetrieveVoltages Then

              ' Dimension the channel-sample arrays
              ' Free the data buffer
              If Me._dataBufferHandle <> 0 Then
                  ' A zero handle means no buffer was allocated yet, so only a nonzero handle is
                  ' freed. This keeps repeated starts from holding more than one buffer.
                  Manager.FreeBuffer(Me._dataBufferHandle)
              End If
              ' Allocate data buffer
              Me._dataBufferHandle = Manager.AllocatedVoltageBuffer(Me.BufferSize)

              ReDim Me._voltages(0 To Me.ChannelCount - 1)
              For channelIndex = 0 To Me.ChannelCount - 1
                  ReDim Me._voltages(channelIndex)(0 To Me.SampleCount - 1)
              Next

              ' The statistics arrays are created only inside the voltage branch. Setting
              ' IsCalculateMeanSigma turns voltage retrieval on, so the two normally arrive
              ' together.
              If Me.IsCalculateMeanSigma Then
                  ReDim Me._mean(0 To Me.ChannelCount - 1)
                  ReDim Me._standardDeviation(0 To Me.ChannelCount - 1)
              End If

          End If


          ' The base Start runs only after every array above exists, since buffer processing
          ' writes into them.
          MyBase.Start()

      End Sub

      ''' <summary> This method stops the data transfer operation.
      ''' This method returns control to the user once all buffers are used.
      ''' </summary>
      Public Shadows Sub [Stop]()

          ' Only delegates to the base Stop. Shadows means a Subsystem-typed reference reaches
          ' the base version directly.
          MyBase.[Stop]()

      End Sub

      ''' <summary> Returns true if the current gain setting is a bipolar gain.
      ''' This CheckBox setting does not affect the low level functions. It just simply
      ''' tells you what the gain was set from when you set the Gain Property.
      ''' </summary>
      <Browsable(False)> _
      Public ReadOnly Property IsBipolarRange() As Boolean
          Get
              ' Bipolar means the subsystem's minimum is below zero, as in -10 to +10; 0 to +10
              ' is unipolar. Configure uses this to choose range index 0 or 1.
              Return Me.AcquisitionControl.MinRange < 0
          End Get
      End Property

      ''' <summary>
      ''' Setting it True also turns on IsRetrieveVoltages, and through it IsProcessBufferDone.
      ''' Setting it False leaves both unchanged.
      ''' </summary>
      Private _IsCalculateMeanSigma As Boolean
      ''' <summary>Gets or sets a value indicating whether to calculate the mean 
      ''' and the sigma.</summary>
      Public Property IsCalculateMeanSigma() As Boolean
          Get
              Return Me._IsCalculateMeanSigma
          End Get
          Set(ByVal value As Boolean)
              Me._IsCalculateMeanSigma = value
              If value Then
                  Me.IsRetrieveVoltages = True
              End If
          End Set
      End Property


      ''' <summary>
      ''' Reset to True by every six-argument Configure. When False, OnBufferDone takes the other
      ''' conversion branch, which calls InputToVolts without volt limits.
      ''' </summary>
      Private _isEqualGains As Boolean
      ''' <summary>Gets or sets detection that conditions are met to use equal gains.</summary>
      Public Property IsEqualGains() As Boolean
          Get
              Return Me._isEqualGains
          End Get
          Set(ByVal value As Boolean)
              Me._isEqualGains = value
          End Set
      End Property

      ''' <summary>
      ''' Setting it True also sets IsProcessBufferDone, without which OnBufferDone does nothing.
      ''' Setting it False does not clear that flag.
      ''' </summary>
      Private _isRetrieveVoltages As Boolean
      ''' <summary>Retrieve voltage from the data buffer.</summary>
      Public Property IsRetrieveVoltages() As Boolean
          Get
              Return Me._isRetrieveVoltages
          End Get
          Set(ByVal value As Boolean)
              If value Then
                  ' Process buffers to retrieve voltages
                  Me.IsProcessBufferDone = True
              End If
              Me._isRetrieveVoltages = value
          End Set
      End Property

      ''' <summary>The Maximum Voltage that the current input gain can represent.</summary>
      <Browsable(False)> _
      Public ReadOnly Property MaxVoltage() As Double
          Get
              ' Find the Maximum Voltage
              Return Me.AcquisitionControl.MaxRange / Me.Gain
          End Get
      End Property

      ''' <summary>
      ''' Stays Nothing until Start runs with voltage retrieval and statistics both on, so reading
      ''' Mean earlier throws NullReferenceException.
      ''' </summary>
      Private _mean() As Double
      ''' <summary>Returns the mean of the channel data read..</summary>
      ''' <value>The Mean property is read only.</value>
      <Browsable(False)> _
      Public ReadOnly Property Mean(ByVal channelIndex As Int32) As Double
          Get
              ' Valid indexes run from 0 to ChannelCount - 1 as sized in Start. Any other index
              ' throws IndexOutOfRangeException.
              Return Me._mean(channelIndex)
          End Get
      End Property

      ''' <summary>Returns the mean of the channel data read..</summary>
      ''' <value>The Mean property is read only.</value>
      <Browsable(False)> _
      Public ReadOnly Property Mean() As Double
          Get
              ' Same as Mean(0), the first channel in the list.
              Return Me._mean(0)
          End Get
      End Property

      ''' <summary>The Minimum Voltage that the current input gain can represent.</summary>
      <Browsable(False)> _
      Public ReadOnly Property MinVoltage() As Double
          Get

              ' Find the Minimum Voltage
              Return Me.AcquisitionControl.MinRange / Me.Gain

          End Get
      End Property

      ''' <summary>
      ''' Updated only by the parameterised SingleVoltage getter. It holds 0 before the first
      ''' voltage read.
      ''' </summary>
      Private _lastSingleVoltage As Single
      ''' <summary> Returns the last reading.</summary>
      <Browsable(False)> _
      Public ReadOnly Property LastSingleVoltage() As Single
          Get
              Return Me._lastSingleVoltage
          End Get
      End Property

      ''' <summary>Returns a single voltage from the specified channel and gain.</summary>
      <Browsable(False)> _
      Public ReadOnly Property SingleVoltage() As Single
          Get
              ' Each read is a fresh acquisition on the current ChannelNumber and Gain.
              ' LastSingleVoltage returns the cached result without touching the board.
              Return Me.SingleVoltage(Me.ChannelNumber, Me.Gain)
          End Get
      End Property

      ''' <summary>Returns a single voltage from the specified channel and gain.</summary>
      ''' <param name="channelNumber">The channel number.</param>
      ''' <param name="gain">The amplifier gain.</param>
      Public ReadOnly Property SingleVoltage(ByVal channelNumber As Integer, ByVal gain As Double) As Single
          Get
              ' Takes a single reading.
              Me._lastSingleVoltage = Convert.ToSingle(Me.ToVoltage(Me.SingleReading(channelNumber, gain)))
              ' The raw code is converted by the inherited ToVoltage and narrowed to Single, so
              ' one call updates both _lastSingleReading and _lastSingleVoltage.
              Return Me._lastSingleVoltage
          End Get
      End Property

      ''' <summary> Returns the last reading.</summary>
      <Browsable(False)> _
      Public ReadOnly Property SingleReading() As Integer
          Get
              ' Performs a new reading on the current ChannelNumber and Gain each time. The
              ' stored value remains available in _lastSingleReading.
              Return Me.SingleReading(Me.ChannelNumber, Me.Gain)
          End Get
      End Property

      ''' <summary> Returns a single reading from the specified channel and gain.</summary>
      ''' <param name="channelNumber">The channel number.</param>
      ''' <param name="gain">The amplifier gain.</param>
      Public ReadOnly Property SingleReading(ByVal channelNumber As Int16, ByVal gain As Double) As Integer
          Get
              ' start single readings
              Me._lastSingleReading = Me.AcquisitionControl.GetSingleValue(channelNumber, gain)
              ' The given channel and gain apply to this call only. ChannelNumber and Gain are
              ' left unchanged.
              Return Me._lastSingleReading
          End Get
      End Property

      ''' <summary>Returns a single reading from the specified channel.</summary>
      ''' <param name="channelNumber">The channel number.</param>
      ''' <param name="gain">The amplifier gain.</param>
      Public ReadOnly Property SingleReading(ByVal channelNumber As Integer, ByVal gain As Double) As Integer
          Get
              ' Convert.ToInt16 throws OverflowException for channel numbers outside -32768 to
              ' 32767 before any hardware call.
              Return Me.SingleReading(Convert.ToInt16(channelNumber), gain)
          End Get
      End Property

      ''' <summary>
      ''' Filled alongside _mean in OnBufferDone. It is Nothing until Start sizes it, so reading
      ''' it earlier throws.
      ''' </summary>
      Private _standardDeviation() As Double
      ''' <summary>Returns the standard deviation of the channel data read.</summary>
      ''' <value>The StandardDeviation property is read only.</value>
      ''' <param name="channelIndex">The channel index</param>
      Public ReadOnly Property StandardDeviation(ByVal channelIndex As Int32) As Double
          Get
              Return Me._standardDeviation(channelIndex)
          End Get
      End Property

      ''' <summary>Returns the standard deviation of the channel data read.</summary>
      ''' <value>The StandardDeviation property is read only.</value>
      <Browsable(False)> _
      Public ReadOnly Property StandardDeviation() As Double
          Get
              ' Same as StandardDeviation(0), the first channel in the list.
              Return Me._standardDeviation(0)
          End Get
      End Property

      ''' <summary>
      ''' The upper bound -1 makes this an empty jagged array rather than Nothing, so Voltages
      ''' returns length 0 before Start.
      ''' </summary>
      Private _voltages(-1)() As Single
      ''' <summary>Returns the single precision buffer containing voltage data</summary>
      Public Function Voltages() As Single()()

          ' The same array object is returned, not a copy, so buffer processing can change what
          ' a caller holds. The next Start replaces it with a new array.
          Return Me._voltages

      End Function

      ''' <summary>
      ''' Also starts as an empty jagged array, and Start replaces it whenever IsRetrieveReadings
      ''' is set.
      ''' </summary>
      Private _readings(-1)() As Short
      ''' <summary>Returns the integer buffer containing the readings.</summary>
      Public Function Readings() As Short()()

          Return Me._readings

      End Function

      ''' <summary>The problem with the resolution property, is that it has different meanings</summary>
      <Browsable(False)> _
      Public ReadOnly Property VoltageResolution() As Double
          Get
              ' return the LSB size
              Return (Me.MaxVoltage - Me.MinVoltage) / Me.Resolution
          End Get
      End Property

      ''' <summary>Returns the voltage Resolution.</summary>
      Public ReadOnly Property VoltageResolution(ByVal listIndex As Int16) As Double
          Get
              ' set the gain
              If Me.ChannelCount > 0 Then Me.Gain = Me.GainValue(listIndex)
              Dim localVoltageResolution As Double
              Return localVoltageResolution
          End Get
      End Property

      ''' <summary>Processes the individual buffers done event.</summary>
      ''' <remarks>
      ''' Note that this code is required only if the program dataflow is all buffers done.
      ''' </remarks>
      Protected Overrides Sub OnBufferDone()

          ' Nothing happens unless IsProcessBufferDone is set, which setting IsRetrieveVoltages
          ' turns on.
          If Me.IsProcessBufferDone Then

              ' Get the current buffer
              ' this call gets the next available buffer handle
              ' and frees the previous buffer
              Me._bufferHandle = Me.AcquisitionControl.Queue

              ' Process the data in the buffer
              If Me._bufferHandle <> 0 Then

                  ' check that buffer handle was returned correctly.

                  ' Set the queue
                  ' this reinitializes the dataflow property
                  ' when you retrieve ._dataBuffer, Instacal acquires from buffer, 
                  ' sets dataflow = ``starting buffer number``
                  Me.AcquisitionControl.Queue = Me._bufferHandle

                  ' Increment the buffer number
                  Me._bufferNumber += 1
                  ' The count wraps to 1 after passing BufferCount: with BufferCount 3, the step
                  ' from 3 gives 4, which becomes 1.
                  If Me._bufferNumber > Me.BufferCount Then
                      ' Reset the buffer number and clear the buffers
                      Me._bufferNumber = 1
                  End If

                  ' Get past buffers
                  If Me.IsRetrieveReadings Then

                      ' Note: the intValue array is required here so that the 
                      '       extended array capability may be implemented in the future.
                      Me._validSampleCount = Manager.FetchData(Me.BufferHandle, Convert.ToInt16(Me.ChannelCount), Me.SampleCount, Me._readings)
                      ' Asset that new data arrived
                      Me._hasNewData = (Me._validSampleCount > 0)

                  End If

                  ' load the voltage values
                  If Me.IsRetrieveVoltages Then

                      ' Get past voltage buffers
                      Dim value As Double
                      Dim channelIndex As Int32
                      Dim sampleIndex As Int32

                      ' Check if all gains are equal

                      If Me._isEqualGains Then

                          ' Convert all readings to volts
                          Manager.InputToVolts(Me, Me.BufferHandle, Me._dataBufferHandle, _
                              Convert.ToSingle(Me.MinVoltage), Convert.ToSingle(Me.MaxVoltage))

                          ' Preload values
                          Me._validSampleCount = Manager.FetchData(Me.DataBufferHandle, Convert.ToInt16(Me.ChannelCount), Me.SampleCount, Me._voltages)

                          ' mean and sigma
                          If Me._IsCalculateMeanSigma Then
                              ' The conversion above limits volts to MinVoltage and MaxVoltage,
                              ' the range ends divided by Gain: -10 to +10 at gain 2 gives -5 to
                              ' +5. Per channel, the sum and sum of squares give the population
                              ' deviation. With all three samples 1, 2, 3 valid: sum 6, squares
                              ' 14, mean 2, variance 14/3 - 4 = 0.667, deviation 0.816.
                              For channelIndex = 0 To Me.ChannelCount - 1
                                  Dim sum As Double = 0
                                  Dim sqrd As Double = 0
                                  Me.Gain = Convert.ToSingle(Me.ChannelGain(channelIndex))
                                  For sampleIndex = 0 To Me._validSampleCount - 1
                                      value = Me._voltages(channelIndex)(sampleIndex)
                                      sum += value
                                      sqrd += value * value
                                  Next
                                  Dim avg As Double = sum / Me._validSampleCount
                                  Me._mean(channelIndex) = avg
                                  ' Math.Max turns small negative rounding results into 0, so a
                                  ' constant signal gives deviation 0 rather than a square root
                                  ' of a negative number.
                                  Me._standardDeviation(channelIndex) = Math.Sqrt(Math.Max(0.0, sqrd / Me._validSampleCount - avg * avg))
                              Next channelIndex
                          End If

                      Else

                          ' Convert the input subsystem values in the buffer to volts
                          Manager.InputToVolts(Me, Me.BufferHandle, Me._dataBufferHandle)
                          ' In this branch InputToVolts gets no volt limits, and the same fetch
                          ' as the equal-gain path then fills _voltages.
                          Me._validSampleCount = Manager.FetchData(Me.DataBufferHandle, Convert.ToInt16(Me.ChannelCount), Me.SampleCount, Me._voltages)

                          ' mean and sigma
                          If Me._IsCalculateMeanSigma Then
                              For channelIndex = 0 To Me.ChannelCount - 1
                                  Dim sum As Double = 0
                                  Dim sigma As Double = 0
                                  Dim channelGain As Single = Convert.ToSingle(Me.ChannelGain(channelIndex))
                                  For sampleIndex = 0 To Me._validSampleCount - 1
                                      Me._voltages(channelIndex)(sampleIndex) /= channelGain
                                      value = Me._voltages(channelIndex)(sampleIndex)
                                      sum += value
                                      sigma += value * value
                                  Next
                                  Dim avg As Double = sum / Me._validSampleCount
                                  Me._mean(channelIndex) = avg
                                  Me._standardDeviation(channelIndex) = Math.Sqrt(Math.Max(0.0, sigma / Me._validSampleCount - avg * avg))
                              Next channelIndex
                          Else
                              '' convert readings to voltage
                              For channelIndex = 0 To Me.ChannelCount - 1
                                  Dim channelGain As Single = Convert.ToSingle(Me.ChannelGain(channelIndex))
                                  For sampleIndex = 0 To Me._validSampleCount - 1
                                      Me._voltages(channelIndex)(sampleIndex) /= channelGain
                                  Next
                              Next
                          End If
                      End If

                      ' Assert that new data arrived
                      Me._hasNewData = (Me._validSampleCount > 0)

                  Else
                      ' Without voltages, new data means readings arrived
                      Me._hasNewData = Me.IsRetrieveReadings AndAlso Me._validSampleCount > 0
                  End If
              End If

          End If

      End Sub

  End Class
