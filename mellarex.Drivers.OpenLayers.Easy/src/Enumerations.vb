#Region " METHODS AND PROPERTIES "

''' <summary> Supported signal types encoding</summary>
Public Enum Encoding As Short
    ''' <summary>
    ''' None sits at -1 so that 0 and 1 stay for the two real encodings. The Description text can be
    ''' read through reflection or TypeDescriptor to label each value in a user interface. Inside
    ''' this namespace, the bare name Encoding means this enum, so code here that needs
    ''' System.Text.Encoding must qualify it.
    ''' </summary>
    <System.ComponentModel.Description("Not specified or not applicable")> None = -1
    ''' <summary>
    ''' In offset binary the lowest code is the most negative voltage, and mid-scale is zero on a
    ''' symmetric bipolar range. With 12 bits, code 0 is the bottom, 2048 the middle and 4095 the
    ''' top.
    ''' </summary>
    <System.ComponentModel.Description("Offset binary")> OffsetBinary = 0
    ''' <summary>
    ''' In two's complement the same range maps to signed codes centred on zero. With 12 bits, -2048
    ''' is the bottom, 0 the middle and 2047 the top. Converting from offset binary flips the top
    ''' bit, so offset code 2048 becomes 0.
    ''' </summary>
    <System.ComponentModel.Description("Two's complement encoding")> TwoComplement = 1
End Enum

''' <summary>Specifies the data Type.  </summary>
''' <remarks>This enumeration replaces OlDataType</remarks>
Public Enum DataType As Short
    ''' <summary>Store values as unsigned integers.  </summary>
    ''' <remarks>This value is acceptable only when the buffer 
    ''' handle is associated with a subsystem that supports unsigned data.</remarks>
    Unsigned
    ''' <summary>Store values as signed integers.  </summary>
    ''' <remarks>This value is acceptable only when the buffer handle is associated with 
    ''' a subsystem that supports signed data.</remarks>
    [Signed]
    ''' <summary>Convert values to single precision values.</summary>
    ''' <remarks>This value is acceptable only when the buffer handle is associated with
    ''' an analog input or analog output subsystem.</remarks>
    FloatingPoint
End Enum

''' <summary>Specifies the Clock Input</summary>
Public Enum ClockSource As Short
    ''' <summary>Clock is spawned according to the Frequency Property.</summary>
    Internal
    ''' <summary>External Clock.</summary>
    [External]
    ''' <summary>Special/Extra source clock (see board specifications)</summary>
    Extra
End Enum

''' <summary>Specifies when and how the external analog input trigger is 
''' used to control the analog input conversion process.</summary>
Public Enum Trigger As Short
    ''' <summary>Activate soft trigger when assigned to the TrigEvent Property</summary>
    Soft
    ''' <summary>Activate external trigger </summary>
    [External]
    ''' <summary>Activate positive threshold trigger</summary>
    PositiveThreshold
    ''' <summary>Activate negative positive threshold trigger</summary>
    NegativeThreshold
    ''' <summary>Activate analog trigger</summary>
    AnalogEvent
    ''' <summary>Activate digital/programmable trigger</summary>
    DigitalEvent
    ''' <summary>Continuously trigger at the Interval Property Rate/Frequency</summary>
    TimerEvent
    ''' <summary>Extra triggers; Refer to the Board Specifications</summary>
    Extra
End Enum

''' <summary>Specifies whether single-ended or differential inputs are used</summary>
Public Enum ChannelType As Short
    ''' <summary>Acquire from single ended channels.</summary>
    SingleEnded
    ''' <summary>Acquire from differential channels.</summary>
    Differential
End Enum

''' <summary>Specifies the dataflow.</summary>
''' <remarks>This enumeration replaces OlDataflow.</remarks>
Public Enum Dataflow As Short
    ''' <summary>The subsystem processes data according to the value of the Wrap Property.</summary>
    ''' <remarks>Wrapmode is used to repetitively process all samples in the current buffer.  
    ''' You call Start to begin the operation. InstaCal immediately begins data transfer into or 
    ''' out of the buffer. Each time WrapMode = Multiple, the subsystem processes the entire 
    ''' buffer repetitively until you call Stop or Reset. When WrapMode = Single, the operation 
    ''' stops automatically when the entire buffer has been processed. For WrapMode = Multiple, 
    ''' to obtain stable data, your application must wait for the one of the events (buffer done, 
    ''' buffer error, etc,) to occur before changing the buffer contents. If WrapMode = Single, 
    ''' it is not necessary to wait for an event notification if you only change samples that 
    ''' have already been processed by the operation. To stop scheduling the Subsystem for the 
    ''' conversion items (AD transfers) entirely, call Stop or Reset.</remarks>
    Continuous
    ''' <summary>A single value is read from the Subsystem into the first element of the buffer.</summary>
    ''' <remarks>The value returned is arranged according to the value of the DataType Property. 
    ''' This operation does not post an event notification when it completes. A background task 
    ''' waits for the A/D value to be available (or the D/A transfer to complete) and then post 
    ''' the event notification just as for other pre-triggered operations.</remarks>
    SingleValue
    ''' <summary>Data in the buffer is copied to each frame transferred to a Sync Subsystem 
    ''' according to the settings (WrapMode, TriggerOnBufferDone, Repeats Property, TrigEvent). 
    ''' In WrapMode.Multiple, the buffer behaves like a FIFO, filling at the tail as data emerges 
    ''' from the head. In WrapMode.Single, the entire Repeats counter samples of data is sent to 
    ''' the Sync Subsystem, do not alter the buffer until the Repeats counter is completed 
    ''' otherwise an overrun condition may occur (or noticeable glitches).</remarks>
    ConnectContinuous
    ''' <summary>This operation repetitively copies the Repeats counter of samples of data 
    ''' from the buffer into each frame transferred to the Sync Subsystem. The buffer is treated 
    ''' like a FIFO, filling at the tail as data emerges from the head.</summary>
    ConnectBurst
    ''' <summary>Continuous operation to internal memory. The buffer is treated as a FIFO
    ''' where filling occurs at the tail until the trigger conditions are met. At this point, data
    ''' is emptied from the head of the FIFO until it completes or the user calls Stop or Reset.
    ''' At any given moment the FIFO buffer contains the last BuffsampleCount samples,
    ''' possibly less if the trigger has not yet occurred.</summary>
    ContinuousPreTrigger
    ''' <summary>
    ''' Continuous operation to internal memory. The buffer is treated as a buffer where filling 
    ''' occurs at the tail, holding the last BufferValueCount samples acquired, until the trigger event 
    ''' occurs. After the number of post trigger samples has been acquired, the buffer contains 
    ''' the most recent samples in Time, acquired before and after the trigger event.</summary>
    ContinuousAboutTrigger
End Enum

''' <summary>Specifies how data is scanned through the buffer(s).</summary>
''' <remarks>This enumeration replaces OlWrapMode</remarks>
Public Enum WrapMode As Short
    ''' <summary>
    ''' Runs operation in infinite loop until you call Stop or Reset.
    ''' </summary>
    [None]
    ''' <summary>
    ''' Performs the conversion process in unlimited circular 
    ''' buffering mode until stopped.
    ''' </summary>
    Multiple
    ''' <summary>
    ''' Performs the conversion process in circular buffering mode 
    ''' for the number specified by the Repeats Property. 
    ''' Stops automatically after the last sample is processed
    ''' </summary>
    [Single]
End Enum

''' <summary>Specifies whether the retrigger source is an internal or external clock source.</summary>
Public Enum RetriggerMode As Short
    ''' <summary>
    ''' Use On-board clock.
    ''' </summary>
    [Internal]
    ''' <summary>
    ''' Use External clock (default).
    ''' </summary>
    ScanPerTrigger
    ''' <summary>
    ''' Use External clock.
    ''' </summary>
    [External]
End Enum

''' <summary> Specifies the currently available error codes.</summary>
Public Enum ErrorCode As Short

    ''' <summary>
    ''' No error.
    ''' </summary>
    None = 0

    ''' <summary>
    ''' General error occurred, call DecodeError to 
    ''' get more information about the error.
    ''' </summary>
    General = 125

    ''' <summary>
    ''' Error message number starts after this number.
    ''' </summary>
    ErrorBase = 22010

End Enum

''' <summary>Specifies the subsystem capabilities.</summary>
Public Enum SubsystemCapability As Short
    ''' <summary>Specifies the maximum number of single ended channels.</summary>
    MaxSingleEndedChannels = 0
    ''' <summary>Specifies the maximum number of differential channels.</summary>
    MaxDifferentialChannels = 1
    ''' <summary>Specifies the number of DMA channels.</summary>
    NumberOfDmaChannels = 6
    ''' <summary>Specifies whether single ended channels are supported.</summary>
    SingleEnded = 12
    ''' <summary>Specifies whether differential channels are supported.</summary>
    Differential = 13
    ''' <summary>Specifies whether triggered scan is supported.</summary>
    TriggeredScan = 23
    ''' <summary>Specifies whether programmable gain is supported.</summary>
    ProgrammableGain = 32
    ''' <summary>Specifies whether simultaneous sample and hold is supported.</summary>
    SimultaneousSampleHold = 54
End Enum

''' <summary>Specifies whether the subsystem transfers data by DMA.</summary>
Public Enum DmaUsage As Short
    ''' <summary>Transfer without DMA.</summary>
    DontUseDma = 0
    ''' <summary>Use a DMA channel when the subsystem has one.</summary>
    UseDmaIfAvailable = 1
End Enum

''' <summary>Holds the range choices of the analog input scale.</summary>
Public NotInheritable Class AioSingleAOut
    Private Sub New()
    End Sub
    ''' <summary>Range index: the first (full, minimum to maximum) range or the first unipolar range.</summary>
    Public Enum eGain As Short
        MinMax = 0
        OneToOne = 1
    End Enum
End Class

#Region " SOFT CAPABILITIES ENUMERATIONS "

''' <summary>Specifies the filtering window type.  </summary>
Public Enum WindowType As Short
    ''' <summary>None window</summary>
    ''' <remarks>Use only for transient signals with fast decaying tail.</remarks>
    None
    ''' <summary>Use Hanning window.</summary>
    ''' <remarks>Use for general purposes since it provides an efficient method to reduce 
    ''' spectral leakage.  The window is orthogonal and has narrow main-lobe width but 
    ''' high side-lobe level (-31 Db).</remarks>
    Hanning
    ''' <summary>Use Hamming window.</summary>
    ''' <remarks>Use for general purposes.  This is similar to Hanning window except that it is not  
    ''' orthogonal and has narrow main-lobe width but high side-lobe level (-41 Db).</remarks>
    Hamming
    ''' <summary>Use Blackman window.</summary>
    ''' <remarks>Use for dividing broadband into its spectral components. It has very low 
    ''' side-lobe level (-58dB) but wide main-lobe width and hence low frequency resolution.</remarks>
    Blackman
    ''' <summary> Use Blackman Harris-67 Db window.</summary>
    ''' <remarks>Use for dividing broadband into its spectral components. It has very low 
    ''' side-lobe level (-67 Db) but wide main-lobe width and hence low frequency resolution.</remarks>
    BlackmanHarris67dB
    ''' <summary> Use Blackman Harris-92 Db window.</summary>
    ''' <remarks>Use for dividing broadband into its spectral components. It has very low 
    ''' side-lobe level (-92 Db) but wide main-lobe width and hence low frequency resolution.</remarks>
    BlackmanHarris92dB
End Enum

''' <summary>Enumerates the required ULx class capalibility.</summary>
Public Enum ExtendedSubsystemCapability As Short

    ''' <summary> Used for bypassing the CapType selection.</summary>
    None = 0

    ' Analog ULx Events
    ' Ulxai/Ulxao capabilities
    '*****************SubsystemCapability synonyms****************
    ''' <summary> Specifies the maximum sampling rate for the acquisition.</summary>
    MaxThroughput = 61

    ''' <summary> Specifies the minimum sampling rate for the acquisition.</summary>
    MinThroughput = 62

    ''' <summary> Specifies the maximum re-trigger frequency.</summary>
    MaxRetrigger = 63

    ''' <summary> Specifies the minimum re-trigger frequency.</summary>
    MinRetrigger = 64

    ''' <summary>Specifies the maximum Apply clock divider value.  </summary>
    ''' <remarks>Indicates the maximum division factor that the ClockDivide 
    ''' property can use to divide down the system clock rate.</remarks>
    MaxClockDivider = 65

    ''' <summary>Specifies the minimum Apply clock divider value.  </summary>
    ''' <remarks>Indicates the minimum division factor that the ClockDivide 
    ''' property can use to divide down the system clock rate.</remarks>
    MinClockDivider = 66

    ' Internal analog clock base rate
    ''' <summary>Specifies the system clock rate.  </summary>
    ''' <remarks>Indicates the system clock rate that can be divided 
    ''' down by the ClockDivide property.  This value is 0 if there 
    ''' is no system clock.</remarks>
    BaseClock = 67

    ''' <summary>Specifies the default starting channel.</summary>
    ''' <remarks>Indicates the default starting channel in a multiple-channel operation. 
    ''' Check this value before setting the First Channel property.</remarks>
    RangeLow = 68

    ''' <summary>Specifies the default ending channel.</summary>
    ''' <remarks>Indicates the default ending channel in a multiple-channel operation. 
    ''' Check this value before setting the LastChannel property.</remarks>
    RangeHigh = 69

    ''' <summary>Specifies whether any sort of filter is required.</summary>
    ''' <remarks>Contains either 0 or 1. A value of 0 indicates that the associated Subsystem
    ''' does NOT provide a filtering circuit or software filter algorithm. A value of 1 indicates
    ''' that the associated Subsystem provides some method of filtering the input signal prior
    ''' to A/D conversion. Some filtering algorithms, such as a software-based FIR filter, may
    ''' require minimum sampling rates or other considerations such as buffer sizes. There is
    ''' no extra capability to encompass these special/peculiar requirements. In most cases
    ''' these "rules" are programmatically stated in the OLSSAp interface DLL, and InstaCal will
    ''' warn you if a limit is being violated.</remarks>
    Filter = 70

    ''' <summary>Gain value.</summary>
    Gain = 71

    ''' <summary>Specifies the A/D resolution.  </summary>
    ''' <remarks>Contains the device resolution in bits. Values will
    ''' typically be 8, 12, 14, 16, etc.</remarks>
    Resolution = 72

End Enum

#End Region

#Region " RESOURCE ENUMERATIONS "

''' <summary>Specifies the subsystem type.  </summary>
''' <remarks>the extended subsystem type
''' can be used by the Select Board 
''' form, other dialogs to filter based on
''' what type of board a user is configuring
''' These must be the same as the SubsystemType
''' Placing SubsystemType first to match them with their 
''' native MCCDAQ Universal Library numbers.
''' </remarks>
Public Enum SubsystemType As Short
    ''' <summary>Analog To Digital Subsystem</summary>
    AnalogToDigital
    ''' <summary>Digital To Analog Subsystem</summary>
    DigitalToAnalog
    ''' <summary>Digital Input Subsystem</summary>
    DigitalInput
    ''' <summary>Digital Output Subsystem</summary>
    DigitalOutput
    ''' <summary>Serial Port Subsystem</summary>
    SerialPort
    ''' <summary>Counter Timer Subsystem</summary>
    CounterTimer
End Enum

#End Region

#Region " RESOURCE MEMORY ALLOCATION ENUMERATIONS "

''' <summary>
''' Flags marks the members as bits to combine with Or, and lets ToString name combinations: Movable
''' Or ZeroInit is &amp;H42. Fixed is 0 and adds no bit, so Fixed Or Movable equals Movable,
''' HasFlag(Fixed) is True for every value, and a value of 0 prints as Fixed. The underlying type is
''' Short, so &amp;H4000 is the highest bit a positive value can carry.
''' </summary>
<Flags()> _
Public Enum MemoryAllocationOptions As Short

    ''' <summary>Allocates the memory in a fixed area (default option).</summary>
    ''' <remarks>A fixed memory block has a physical location that 
    ''' cannot change while the block is in use. The memory block 
    ''' is moved if the application is unlocked and moved, of if 
    ''' another application is loaded into memory and a compacting 
    ''' of wasted space within the memory requires this block to 
    ''' be moved.</remarks>
    Fixed = &H0

    ''' <summary>Allocates the memory as a movable block.</summary>
    ''' <remarks>A movable memory block can be moved to any place in 
    ''' memory when the application is run under another Windows 
    ''' title (that is, it loses control). Each time a movable block 
    ''' is locked, its physical address can be different. It is 
    ''' recommended that you use movable blocks. A handle identifies 
    ''' the memory block and its physical address may be retrieved by 
    ''' calling LockBuffer.</remarks>
    [Movable] = &H2

    ''' <summary>
    ''' &amp;H10, or 16, is a single bit clear of Movable's &amp;H2, so each can be tested on its
    ''' own with And, for example (options And NoCompact) &lt;&gt; 0.
    ''' </summary>
    NoCompact = &H10
    ''' <summary>
    ''' &amp;H20, or 32, sits directly above NoCompact. Movable Or NoCompact Or NoDiscard gives
    ''' &amp;H32, which is 50.
    ''' </summary>
    NoDiscard = &H20
    ''' <summary>
    ''' &amp;H40, or 64. The four low flags, Movable, NoCompact, NoDiscard and ZeroInit, together
    ''' total &amp;H72, which is 114.
    ''' </summary>
    ZeroInit = &H40

    ''' <summary>
    ''' &amp;H80, or 128, is the top bit of the low byte, so every flag from Discardable on lives in
    ''' the high byte.
    ''' </summary>
    Modify = &H80

    ''' <summary>
    ''' &amp;H100, or 256, is the first high-byte flag. Discardable Or ZeroInit gives &amp;H140,
    ''' which is 320.
    ''' </summary>
    Discardable = &H100
    ''' <summary>
    ''' &amp;H1000, or 4096, leaves the bits &amp;H200 to &amp;H800 without names. ToString on a
    ''' Flags value containing any of those bits prints a number instead of names.
    ''' </summary>
    NotBanked = &H1000
    ''' <summary>
    ''' &amp;H2000, or 8192, another single bit that can be combined with any of the others.
    ''' </summary>
    Share = &H2000
    ''' <summary>
    ''' &amp;H4000, or 16384, is the highest named bit. All named flags Or'ed together give
    ''' &amp;H71F2, which is 29170 and still fits in a positive Short.
    ''' </summary>
    Notify = &H4000
End Enum

#End Region

#End Region
