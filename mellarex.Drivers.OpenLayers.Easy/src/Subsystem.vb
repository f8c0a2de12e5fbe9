Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Timers
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Runtime.CompilerServices
Imports DTAcq32Lib

''' <summary>Base class for subsystems within the <see cref="Driver">DT-Open Layers</see>
''' driver.
''' </summary>
''' <remarks>
''' <para>The DT-Open Layers specifies a set of rules that that defines the calling conventions 
'''    between the application and the Subsystem program objects. Every subsystem must implement 
'''    the specified properties, methods and events to adhere to the subsystem rules. The Subsystem 
'''    object class provides the common properties, methods and events across the interfaces. The 
'''    Subsystem object also supplies the base class from which the specific subsystem objects are 
'''    derived. Some derived subsystems implement the specific calling conventions for each 
'''    hardware module. Other derived subsystems are based on the combination of the functions of 
'''    other subsystem devices. 
'''    </para>
'''    <para>
'''    A subsystem is an object existing 
'''    on a board. Subsystems provide a means to configure board parameters and invoke device actions.
'''    Many board operating parameters and functions are member of a subsystem. For example, the 
'''    properties that configure the data encoding format, data acquisition frames, and clock source 
'''    are members of the Analog Input subsystem object. When you want to change a property value, 
'''    you apply the property change to the relevant subsystem object in your application code. 
'''    </para>
'''    <para>
'''    Access to board subsystems is on two levels. The first level includes general board operating 
'''    parameters encoded in the board files which are common across all subsystems. For example 
'''    acquisition speed, the number of subsystem channels, and the channel gain. The properties 
'''    details how to access these general functions. The second level includes properties that are 
'''    unique to the central operating function of a subsystem. For example, the counter/timer 
'''    subsystem can produce and measure both frequency and pulses. These properties allow access 
'''    to hardware control functions that are unique to a subsystem with whatever depth the hardware 
'''    supports. Most control properties in the second level interact directly with the hardware 
'''    and the timing and results of the actions are governed by hardware instead of software. The 
'''    configuration and control properties available for a subsystem depends on the board and 
'''    architecture of the subsystem. These properties are characterized as having either a general 
'''    effect, if they configure functions which are defined and allowed by the DT-Open Layers 
'''    design, or a device specific effect, if they control unique hardware functions specific to 
'''    the device. All DT-Open Layers properties that have a general applicability will be 
'''    consistent across platforms.
'''    </para>
'''    <para> 
'''    The Subsystem object simplifies the coding through objects, properties, methods and events. 
'''    Objects are the software building blocks of components within the driver. Each object has a 
'''    characteristic behavior and can act upon property flags, which specify certain programmable 
'''    aspects of an object such as its size or color. Properties (or procedures). Similarly each 
'''    object has several procedures that are related to the actions of required by clients of this 
'''    driver and those methods which are internal to the implementation of certain actions 
'''    triggered by client calls, service and utility tasks such as saving measurements to a file 
'''    or animations of the drivers behavior.
'''    </para>
'''    <para>
'''    When using Events in Windows you engage in an exchange. There are four participants involved 
'''    in this exchange: the object which initiates an event, the object that receives the event, 
'''    the application that sets up this contact, and the operating system, which acts as 
'''    intermediary. In the role of initiator is the object which generates an event and sends it 
'''    to Windows NT. Windows NT handles the actual delivery, and is the orchestrator of the 
'''    exchange. The EventSink is the recipient of the Event from the initiator.
'''    </para>
''' </remarks>
Public Class Subsystem

#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Construction order matters here. InitializeComponent creates the DTAcq32 ActiveX control
    ''' held in _subsystem before onInstantiate runs. onInstantiate then assigns this instance
    ''' its id from the shared counter and sets the paint styles. Every member that touches
    ''' _subsystem depends on the first step having run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.onInstantiate()

    End Sub

#End Region

#Region " TRAFFIC "

#Region " CONTROLS "

    ''' <summary>Abort any ongoing action.  If you issue this statement without any 
    ''' process in progress no errors will be generated.  If you issue this statement 
    ''' while a process is active, the active process will terminate and any buffers 
    ''' reserved for data will be freed.  This method releases the memory used 
    ''' '''to buffer data.
    ''' </summary>
    ''' <remarks>Note that no error is generated if there is no process in progress when
    ''' this status is executed.</remarks>
    Public Sub Abort()

        ' Set the local inactive status.
        _running = False

        ' abort any ongoing action
        _subsystem.Abort()

        ' Free the single data buffer allocated.
        If _dataBufferHandle <> 0 Then
            ' The data buffer is handed back to the Manager and the handle cleared, so a later
            ' Start or dispose does not free it a second time.
            Manager.FreeBuffer(_dataBufferHandle)
            _dataBufferHandle = 0
        End If

    End Sub

    ''' <summary>Tests the existence of a property</summary>
    ''' <param name="query">Specifies the query used to test the capabilities</param>
    ''' <remarks>
    ''' <para>The Subsystem object simplifies the coding through objects, properties, methods and events. 
    '''    Objects are the software building blocks of components within the driver. Each object has a 
    '''    characteristic behavior and can act upon property flags, which specify certain programmable 
    '''    aspects of an object such as its size or color. Properties (or procedures). Similarly each 
    '''    object has several procedures that are related to the actions of required by clients of this 
    '''    driver and those methods which are internal to the implementation of certain actions 
    '''    triggered by client calls, service and utility tasks such as saving measurements to a file 
    '''    or animations of the drivers behavior.
    '''    </para>
    '''    The DT-Open Layers specifies a set of rules that that defines the calling conventions 
    '''    between the application and the Subsystem objects. Every subsystem must implement the 
    '''    specified Properties, Methods, and Events to adhere to the Subsystem rules. However, it is 
    '''    unrealistic to expect every subsystem to support every property.
    ''' </remarks>
    Public Function Capability(ByVal query As SubsystemCapability) As Integer
        ' The query goes straight to the control's GetSSCaps and the raw integer comes back
        ' unchanged. Its meaning depends on which SubsystemCapability member is passed.
        Return _subsystem.GetSSCaps(query)
    End Function

    ''' <summary>Closes the board and free resources.</summary>
    Public Function Close() As Boolean

        ' Records which step is in progress, so a failure message can name it, for example
        ' "Subsystem failed freeing buffers".
        Dim operation As String = String.Empty
        Try
            ' IsOpen is true only when the local _isOpen flag is set and the Manager also
            ' reports this subsystem open. If either is false, Close does nothing and returns
            ' without freeing or releasing anything.
            If Me.IsOpen Then
                Try
                    If _running Then
                        ' if running, turn off subsystem
                        operation = "aborting"
                        ' Abort and Reset are sent only when this object believes an
                        ' acquisition is running. An idle subsystem goes straight to the
                        ' cleanup in Finally.
                        _subsystem.Abort()

                        ' reset the subsystem
                        operation = "resetting"
                        ' Reset follows Abort, so the hardware returns to its configured state
                        ' only after the active process has ended.
                        _subsystem.Reset()

                    End If
                Catch comEx As System.Runtime.InteropServices.COMException

                Catch ex As BaseException
                    ' The assertion condition is false only while a debugger is attached, so
                    ' the message appears during debugging and not otherwise. Execution then
                    ' continues into Finally. COM errors from Abort or Reset are absorbed by
                    ' the empty catch above, so cleanup still runs.
                    Debug.Assert(Not Debugger.IsAttached, ex.ToString)
                Finally

                    ' If this subsystem type is buffered, free the buffer.
                    If _subsystem.SubSysType = SubsystemType.AnalogToDigital Then
                        ' Only analog input subsystems free their buffers here. Other
                        ' subsystem types skip straight to releasing the handle.
                        operation = "freeing buffers"
                        ' FreeBuffers throws when _subsystem is Nothing. Close therefore has
                        ' to run before the control reference is cleared by the dispose path.
                        Me.FreeBuffers()
                    End If

                    ' reset the handles and close the board to release device resources
                    Manager.ReleaseHandle(Me)
                    ' The flag is cleared only after the Manager has released the handle. If
                    ' ReleaseHandle throws, _isOpen stays True and the outer catch reports the
                    ' failure.
                    _isOpen = False
                End Try
            End If
        Catch ex As BaseException
            ' The outer handler only sees BaseException thrown from the Finally block, because
            ' the inner handler already absorbs errors from Abort and Reset. The operation
            ' named is the last one recorded, which is usually "freeing buffers" or the empty
            ' string.
            _statusMessage = String.Format(Application.CurrentCulture, "{0} failed {1}", Me.InstanceName, operation)
            ' The original exception travels as the inner exception of
            ' OperationCloseException. The same text stays readable through StatusMessage.
            Throw New OperationCloseException(_statusMessage, ex)
        End Try

    End Function

    ''' <summary> Clears the error status of the subsystem.</summary>
    Public Sub ClearError()

        'Disable the pre-enable error statuses
        _subsystem.ClearError()
    End Sub

    ''' <summary>Configures the Open Layers subsystems to reflect the current property values.</summary>
    Public Sub Config()
        ' Pushes every property value set so far on the control, such as frequency, channel
        ' list, gains and data flow, down to the hardware in one call. Setting a property
        ' alone does not apply it.
        _subsystem.Config()
    End Sub

    ''' <summary>Converts a numeric value to a binary value.  Larger than 32-bit values may 
    ''' not be portable to as PDA devices.</summary>
    ''' <param name="value">Specifies the value to convert.</param>
    Public Function ToReading(ByVal value As Int16) As Integer
        ' With binary offset encoding, a reading above the signed Int16 range arrives as a
        ' negative number. Adding 2^Resolution restores it. For example, at resolution 16, -1
        ' becomes 65535 and -32768 becomes 0. Both conditions are always evaluated because And
        ' does not short-circuit.
        If (_subsystem.Encoding = Encoding.OffsetBinary) And (value < 0) Then
            Return value + Convert.ToInt32(Math.Pow(2.0, _subsystem.Resolution))
        Else
            ' Positive values, and every value under any other encoding, are returned as they
            ' are. A two's-complement -5 therefore stays -5.
            Return value
        End If
    End Function

    ''' <summary>Converts a binary value to voltage.  Larger than 32-bit values may 
    ''' not be portable to as PDA devices.</summary>
    ''' <param name="value">Specifies the value to convert.</param>
    Public Function ToVoltage(ByVal value As Integer) As Double

        ' The conversion arithmetic lives in the Manager. This method only supplies the
        ' control's current encoding, range limits and resolution. Changing Encoding or the
        ' range changes the result for the same reading.
        Return Manager.ToVoltage(value, _subsystem.Encoding, _subsystem.MinRange, _subsystem.MaxRange, _subsystem.Resolution)

    End Function

    ''' <summary>Converts a numeric value to a binary value.  Larger than 32-bit values may 
    ''' not be portable to as PDA devices.</summary>
    ''' <param name="value">Specifies the value to convert.</param>
    Public Function ToReading(ByVal value As Single) As Integer

        ' This Single overload takes the opposite direction to ToVoltage. It hands the value
        ' to Manager.ToReading with the same encoding, range and resolution arguments. An
        ' Int16 argument picks the overload above instead, which only adjusts the sign.
        Return Manager.ToReading(value, _subsystem.Encoding, _subsystem.MinRange, _subsystem.MaxRange, _subsystem.Resolution)

    End Function

    ''' <summary>Determines if the specified capability is present</summary>
    ''' <param name="query">Specifies the capability to query.</param>
    ''' <remarks>The Subsystem capabilities are installed in the board file.</remarks>
    Public Function ExtendedCapability(ByVal query As ExtendedSubsystemCapability) As Double
        ' GetSSCapsEx returns a Double, so it can carry non-integer capabilities.
        ' MaxThroughput and MinThroughput below are built on this same call with fixed query
        ' codes.
        Return _subsystem.GetSSCapsEx(query)
    End Function

    ''' <summary>Frees the buffer objects of the sub system.</summary>
    Public Sub FreeBuffers()
        ' The ActiveX control is cleared in the dispose path, so calling this after disposal
        ' fails here with a clear message. Without this check, the failure would come from
        ' inside the Manager.
        If _subsystem Is Nothing Then
            Throw New ArgumentNullException("_subsystem", "Failed freeing buffers because hardware Subsystem reference is empty.")
        End If
        ' Buffer bookkeeping belongs to the Manager, which is given this whole subsystem
        ' rather than a single handle.
        Manager.FreeBuffers(Me)
    End Sub

    ''' <summary>Flushes the data in a buffer being filled to a data buffer.  Flushing 
    ''' occurs in the next time slice available to the low level driver. Because of the 
    ''' separation of task feature, manipulating the contents of a buffer being filled 
    ''' '''can not be done without impacting the current process.  Therefore you 
    ''' can not flush the in process buffer directly.  This function copies the content of the 
    ''' buffer in process into a new buffer and sets the content.</summary>
    ''' <remarks>Use this method to flush data from a Continuous or Single pass data flow 
    ''' because the hardware keeps all the incoming data in the buffer and will overrun if 
    ''' you are unable to get the oveflowing data. Using the FlushInProcessBuffer method on a 
    ''' Wrap or Fixed data flow will cause an error (DE_NOTSUPPORTED) because those data 
    ''' flows keep the most current data in the buffer and send an end-of-buffer message to 
    ''' the application when the buffer is full.
    ''' </remarks>
    Public Function FlushInProcessBuffer() As Integer
        ' The flush size defaults to BufferSize. BufferSize is zero until it is assigned, so
        ' set it before calling this overload.
        Return Me.FlushInProcessBuffer(_bufferSize)
    End Function

    ''' <summary>
    ''' Flushes the data in a buffer being filled to a data buffer. <c>Flushing</c> 
    '''    occurs in the next time slice available to the low level driver. Because of the 
    '''    separation of <c>task</c> featuree manipulating the contents of a buffer being filled 
    '''    can not be done without impacting the current process.  Therefore you 
    '''    can not flush the <c>in process</c> buffer directly.  This function copies
    '''    the content of the buffer in process into a new buffer and sets the content. 
    '''    Use this method to flush data from a Continuous or Single pass data flow because the 
    '''    hardware keeps all the incoming data in the buffer and will overrun if you are 
    '''    unable to get the oveflowing data. Using the FlushInProcessBuffer method on a 
    '''    Wrap or Fixed data flow will cause an error (DE_NOTSUPPORTED) because those data flows
    '''    keep the most current data in the buffer and send an end-of-buffer message to the 
    '''    application when the buffer is full.
    ''' </summary>
    ''' <param name="sampleCount">Specifies the number of samples to flush.</param>
    Public Function FlushInProcessBuffer(ByVal sampleCount As Integer) As Integer
        ' Allocate a buffer.
        Dim bufferHandle As Integer = Manager.AllocateBuffer(Me, sampleCount)
        ' A fresh buffer of sampleCount samples is allocated first, and the in-process data is
        ' then copied into it. The buffer currently being filled is never touched. If the copy
        ' throws, the newly allocated buffer is not freed here.
        Manager.FlushFromBufferInProcess(Me, bufferHandle, sampleCount)
        ' The caller receives ownership of the new buffer handle and must free it through the
        ' Manager. Neither Stop nor Abort knows about this handle.
        Return bufferHandle
    End Function

    ''' <summary>Returns true if a hardware exists.</summary>
    Public Function HardwareExists() As Boolean
        ' Before the control exists, only a general hardware presence check is possible. Once
        ' it exists, the Manager checks hardware for this specific subsystem.
        If _subsystem Is Nothing Then
            Return Manager.HardwareExists()
        Else
            Return Manager.HardwareExists(Me)
        End If
    End Function

    ''' <summary>Opens the board given the board name and returns the open status.</summary>
    ''' <param name="boardName">Specifies the board name</param>
    Public Function Open(ByVal boardName As String) As Boolean

        ' Holds any failure from the Try block so the Finally block can tell success from
        ' failure. A successful open returns from inside Try while this is still Nothing.
        Dim failure As System.Exception = Nothing

        ' Both guards throw before any state changes, so a rejected call leaves _running and
        ' _isOpen as they were.
        If _subsystem Is Nothing Then
            Throw New System.ArgumentNullException("_subsystem", "Failed opening a board because hardware Subsystem reference is empty.")
        End If

        ' Nothing and the empty string are both rejected. Assigning either one to the
        ' control's Board property would not select a board.
        If boardName Is Nothing OrElse boardName.Length = 0 Then
            Throw New System.InvalidOperationException("Failed opening a board because the board name was not specified.")
        End If

        Dim operation As String = String.Empty
        ' Assigning Board to the ActiveX control is the step that actually opens the device.
        ' Once it succeeds, the object is marked open and IsOpen is returned. IsOpen can still
        ' be False if the Manager does not report the subsystem open.
        Try

            ' Initialize local variables
            _running = False

            ' open the device, Or verify if opened as a shared board.
            operation = "opening"
            ' This assignment is the only hardware call in Open. Errors from it surface as
            ' COMException or BaseException, and both are captured below.
            _subsystem.Board = boardName
            operation = "verifying"
            Me._isOpen = True
            ' IsOpen re-checks the Manager, so the value returned reflects both the local flag
            ' and the Manager's view.
            Return Me.IsOpen

        Catch ex As System.Runtime.InteropServices.COMException
            failure = ex
        Catch ex As BaseException
            failure = ex
        Finally
            ' On failure, Close runs first to reset properties and release resources.
            ' OperationOpenException is then thrown, naming the step that failed, for example
            ' "Subsystem failed opening".
            If failure IsNot Nothing Then
                '! Failed to initialize the subsystem.
                ' close to reset properties and release resources.
                Try
                    ' Close only acts when IsOpen is true, so it frees resources only if the
                    ' Manager already regards this subsystem as open. An exception from Close
                    ' propagates in place of the open error.
                    Me.Close()
                Finally

                End Try
                _statusMessage = String.Format(Application.CurrentCulture, "{0} failed {1}", Me.InstanceName, operation)
                ' The captured COM or base exception becomes the inner exception, so the
                ' driver's original error stays available to callers.
                Throw New OperationOpenException(_statusMessage, failure)
            End If
        End Try

    End Function

    ''' <summary>
    ''' InstanceName's getter falls back to this method, and this method uses MyBase.ToString
    ''' rather than InstanceName. That keeps the two from calling each other endlessly when the
    ''' name is empty.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' _instanceName starts as "Subsystem", so this branch is taken unless a caller assigns
        ' an empty string.
        If Not _instanceName Is Nothing AndAlso _instanceName.Length > 0 Then
            Return _instanceName
        Else
            Return MyBase.ToString()
        End If
    End Function

    ''' <summary> Enable the trigger circuitry and start event processing (call this first). </summary>
    Public Sub Start()

        ' clear pre-enable error status
        _subsystem.ClearError()

        ' set current buffer number to zero.
        Manager.FlushBuffers(Me)
        ' The buffer counter is reset after the Manager flushes queued buffers. Counting
        ' therefore starts from zero for each acquisition.
        _bufferNumber = 0

        ' Enable the trigger detection circuitry.
        _subsystem.Start()

        ' Set status of data retrieval to active.
        _running = True

    End Sub

    ''' <summary>Stop the data taking process and freeup the buffers.</summary>
    Public Sub [Stop]()

        ' Set status of data retrieval to Inactive.
        _running = False

        ' Disable the trigger detection circuitry.
        _subsystem.Stop()

        ' Free the single data buffer allocated.
        If _dataBufferHandle <> 0 Then
            ' Stop and Abort free the data buffer the same way. Stop only disables the trigger
            ' circuitry, while Abort terminates the active process outright.
            Manager.FreeBuffer(_dataBufferHandle)
            _dataBufferHandle = 0
        End If

    End Sub

#End Region
#End Region

#Region " OPEN LAYER PROPERTIES "

    ''' <summary>Specifies the name of the board to which this subsystem's parent subsystem 
    ''' object refers.  The Board property is a read-only property that queries the Board 
    ''' property of the parent subsystem object.</summary>
    <Browsable(False)> _
    Public ReadOnly Property BoardName() As String
        Get
            ' Reads the control's Board property directly, so the value changes as soon as
            ' Open assigns a board. It is read-only here because Open is the only place that
            ' assigns the board.
            Return _subsystem.Board
        End Get
    End Property

    ''' <summary>Specifies the number of data buffers available for subsystem operation.</summary>
    ''' <remarks>This is a user defined number necessary when 
    ''' working in a single mode.  In queue mode, the number of buffers is provided 
    ''' directly to the Queue property.</remarks>
    <Browsable(False)> _
    Public Property BufferCount() As Int32
        Get
            ' A plain field, kept only on this object. Unlike ChannelCount, it does not read
            ' or write the ActiveX control.
            Return _bufferCount
        End Get
        Set(ByVal Value As Int32)
            ' No range check is applied here, so zero or negative values are accepted and
            ' stored as they are.
            _bufferCount = Value
        End Set
    End Property

    ''' <summary>Specifies the number of data buffers available for subsystem operation.</summary>
    ''' <remarks> Use this property, verses a Dim statement for the Scope or Doc object,
    ''' to dimension an Variant array to hold data.</remarks>
    <Browsable(False)> _
Public ReadOnly Property BufferHandle() As Int32
        Get
            ' _bufferHandle is protected, so derived subsystems set it. This property only
            ' exposes their value.
            Return _bufferHandle
        End Get
    End Property

    ''' <summary>Returns the current buffer being processed.</summary>
    <Browsable(False)> _
    Public ReadOnly Property BufferNumber() As Int32
        Get
            ' Reset to zero by Start. Derived subsystems advance it through the protected
            ' field.
            Return _bufferNumber
        End Get
    End Property

    ''' <summary>Specifies the number of data buffers available for subsystem operation.</summary>
    <Browsable(False)> _
    Public Property BufferSize() As Int32
        Get
            ' Also serves as the sample count that the parameterless FlushInProcessBuffer
            ' uses.
            Return _bufferSize
        End Get
        Set(ByVal Value As Int32)
            ' Stored without validation. A zero or negative size reaches
            ' Manager.AllocateBuffer unchanged on the next default flush.
            _bufferSize = Value
        End Set
    End Property

    ''' <summary>Specifies the number of channels for an analog input subsystems. 
    ''' Set this number to the number of channels you want to sample and that number 
    ''' of channels may be selected.</summary>
    <Browsable(False)> _
    Public Property ChannelCount() As Int32
        Get
            ' The channel count is the control's ListSize, the length of its channel and gain
            ' lists. ListItem and SelectChannel use it as their bound.
            Return _subsystem.ListSize
        End Get
        Set(ByVal Value As Int32)
            ' Changing the list size changes which indexes are valid for ChannelNumber and
            ' ChannelGain. A ListItem cached earlier may then point past the end of the list.
            _subsystem.ListSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the gain for the specified channel list entry.  
    ''' Set and check this property before using the Gain property to obtain
    ''' the proper gain value.
    ''' </summary>
    ''' <remarks>Read/Write long</remarks>
    <IndexerName("ChannelGain"), Browsable(False)> _
Public Property ChannelGain(ByVal index As Int16) As Double
        Get
            ' Reads the gain of one list entry straight from the control's GainList. The
            ' parameterless ChannelGain and Gain return a cached copy instead.
            Return _subsystem.get_GainList(index)
        End Get
        Set(ByVal Value As Double)
            ' Takes effect on the hardware only after Config or Start, like every other list
            ' setting.
            _subsystem.set_GainList(index, Value)
        End Set
    End Property

    ''' <summary>
    ''' Specifies the gain for all channel list entries. If the gain is not 
    ''' programmable, the property returns with a Gain of 1.0.
    ''' As a subsystem property: never set or read when
    ''' using list of multiple gain list capable channels (use the
    ''' ChannelGain(i) and the ChannelList(i) to set and read multiple
    ''' gains.
    ''' </summary>
    <Browsable(False)> _
    Public Property ChannelGain() As Double
        Get
            ' Returns the cached _gain, which starts at 1.0 and is shared with Gain. Setting
            ' ListItem refreshes it from GainList for the selected entry.
            Return _gain
        End Get
        Set(ByVal Value As Double)
            ' Only the cached value changes. The shown code does not write it into the
            ' control's gain list.
            _gain = Value
        End Set
    End Property

    ''' <summary>
    ''' Specifies the gain for the specified channel list entry.  Set and check this property 
    ''' before using the Gain property to obtain the proper gain value.
    ''' </summary>
    <IndexerName("ChannelGain"), Browsable(False)> _
         Public Property ChannelGain(ByVal index As Int32) As Double
        Get
            ' Convert.ToInt16 throws OverflowException for indexes outside the Int16 range,
            ' for example 40000. Values inside that range are passed on to the control's list.
            Return _subsystem.get_GainList(Convert.ToInt16(index))
        End Get
        Set(ByVal Value As Double)
            ' Uses the same narrowing as the getter, so both overloads address the same list
            ' entry for any index from 0 to 32767.
            _subsystem.set_GainList(Convert.ToInt16(index), Value)
        End Set
    End Property

    ''' <summary>
    ''' Specifies the channel number for a specified list entry.
    ''' </summary>
    <IndexerName("ChannelNumber"), Browsable(False)> _
         Public Property ChannelNumber(ByVal index As Int16) As Int16
        Get
            ' Returns the hardware channel number stored at this position of the control's
            ' ChannelList.
            Return _subsystem.get_ChannelList(index)
        End Get
        Set(ByVal Value As Int16)
            ' Writes the channel into the list on the control. SelectChannel and ListItem read
            ' from this same list.
            _subsystem.set_ChannelList(index, value)
        End Set
    End Property

    ''' <summary>
    ''' Specifies the channel number for a specified list entry.
    ''' </summary>
    <IndexerName("ChannelNumber"), Browsable(False)> _
         Public Property ChannelNumber(ByVal index As Int32) As Int16
        Get
            ' The Int32 overload narrows the index with Convert.ToInt16 and then behaves like
            ' the Int16 overload. An index above 32767 throws OverflowException.
            Return _subsystem.get_ChannelList(Convert.ToInt16(index))
        End Get
        Set(ByVal Value As Int16)
            ' The setter uses the same narrowing, so each list position reads back the channel
            ' written to it.
            _subsystem.set_ChannelList(Convert.ToInt16(index), value)
        End Set
    End Property

    ''' <summary>
    ''' Specifies the channel type for a subsystem. You can use this property
    ''' to open one subsystem as another ( i.e. open the digital I/O subsystem
    ''' as two nibble subsystems, one nibble being of type input and the other
    ''' of type output.
    ''' </summary>
    ''' <remarks>Read/Write integer</remarks>
    <Browsable(False)> _
    Public Property ChannelType() As ChannelType
        Get
            ' Goes straight to the control's ChannelType, with no caching or validation.
            Return _subsystem.ChannelType
        End Get
        Set(ByVal Value As ChannelType)
            ' Changing the channel type alters how the subsystem presents its channels. Set it
            ' before configuring lists that depend on it.
            _subsystem.ChannelType = Value
        End Set
    End Property

    ''' <summary> Gets or sets the Subsystem DataFlow.
    ''' Available data flow types:
    ''' Continuous - Specifies that a stream of continuous data moves through the buffer, always replacing
    ''' it with the most current information.  The acquisition will run until it is stopped
    ''' by software or hardware.
    ''' Wrap - Specifies that a continuous stream of user specified length data moves through the buffer.
    ''' The length of data acquired is determined by queue position and the number of samples
    ''' specified in SampleCount, which specifies the number of samples to acquire in a continuous
    ''' wrap operation (e.g, if SampleCount is set to 1000, each predefined buffer will contain 1000
    ''' samples before returning to the DataBufferHandle).  When this condition is met, the buffer 
    ''' returns to the DataBufferHandle.  If the queue position is set to -1 (infinite), the acquisition
    ''' will run until it is stopped by software or hardware.
    ''' </summary>
    ''' <value><c>DataFlow</c> is an <see cref="DAConstants.DataFlow">Open Layers</see>
    ''' <c>Short</c> property.</value>
    ''' <remarks>Specifies the DataFlow type used to acquire data with the hardware device.</remarks>
    ''' <exception cref="BaseClass.Subsystem">BaseException</exception>
    Public Property Dataflow() As Dataflow
        Get
            ' The getter reads _subsystem directly, while the setter goes through
            ' AcquisitionControl. Both refer to the same ActiveX control.
            Return _subsystem.DataFlow
        End Get
        Set(ByVal Value As Dataflow)
            ' Writes DataFlow on the ActiveX control through the Friend accessor. The new flow
            ' applies on the next Config or Start.
            AcquisitionControl.DataFlow = Value
        End Set
    End Property

    ''' <summary>Specifies the device name of the board used for the subsystem.
    ''' Use the DeviceName property to determine the device name associated with 
    ''' the board selected. </summary>
    <Browsable(False)> _
    Public ReadOnly Property DeviceName() As String
        Get
            ' Reported by the control for the board selected through Open.
            Return _subsystem.DeviceName
        End Get
    End Property

    ''' <summary>Specifies the device handle of the board used for the subsystem.</summary>
    <Browsable(False)> _
    Public ReadOnly Property DeviceHandle() As Int32
        Get
            ' Exposes the control's hDev value unchanged.
            Return _subsystem.hDev
        End Get
    End Property

    ''' <summary>The list entry currently associated with this subsystem.</summary>
    <Browsable(False)> _
    Public Property ListItem() As Int16
        Get
            ' Returns the index of the last accepted selection, which is zero by default.
            Return _listItem
        End Get
        Set(ByVal Value As Int16)

            ' if valid index for the current list
            If Value >= 0 And Value < _subsystem.ListSize Then

                ' Assign arguments to the list item.
                _listItem = Value
                ' When an index is accepted, the channel number and gain are copied from the
                ' lists into the cached fields. Later edits to ChannelList or GainList do not
                ' update these copies until ListItem is set again.
                _channelNumber = _subsystem.get_ChannelList(Value)
                ' This refresh makes Gain and the parameterless ChannelGain report the
                ' selected entry's gain. Values outside 0 to ListSize - 1 are ignored
                ' silently; for example, with ListSize 4, setting 4 leaves every cached value
                ' as it was.
                _gain = _subsystem.get_GainList(Value)

            End If

        End Set
    End Property

    ''' <summary>
    ''' Scans the channel list for the first entry whose channel equals channelNumber and
    ''' selects it through ListItem. If several entries share a channel, the lowest index wins.
    ''' If none match, the selection does not change.
    ''' </summary>
    Public Sub SelectChannel(ByVal channelNumber As Int32)
        Dim i As Int16
        ' When ListSize is zero, the bound is -1 and the loop body never runs.
        For i = 0 To Convert.ToInt16(_subsystem.ListSize) - 1
            Dim channel As Int16 = _subsystem.get_ChannelList(i)
            If channel = channelNumber Then
                ' if match, select this list item.
                Me.ListItem = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Specifies the channel numbers to sets.  Set the ListSize property as an array, 
    ''' with a different channel number sets for each index. Synonymous with the Channel 
    ''' property of the the selected channel list entry.</summary>
    <Browsable(False)> _
    Public Property ChannelNumber() As Int32
        Get
            ' Returns the cached channel number. It is updated either when ListItem is set or
            ' when this property is assigned directly.
            Return _channelNumber
        End Get
        Set(ByVal Value As Int32)
            ' A direct assignment changes only the cached number. It does not modify
            ' ChannelList or ListItem, so the cache can name a channel that is not in the
            ' list.
            _channelNumber = Value
        End Set
    End Property

    ''' <summary>Specifies the selected data buffer.
    ''' This property is used in the acquisition of data to obtain the handle of the 
    ''' next buffer and when it is time to empty buffers.  The word empty is an interesting word. 
    ''' It does not mean the buffer is set to zero. More accurately, I should have called it 
    ''' release. Whenever the DT Class obtains a buffer, it is marked busy.  It is up
    ''' to you to release this buffer for the DT Class. In other words, you are responsible for
    ''' letting go of the buffer. This is different from the regular Visual Basic garbage 
    ''' collection process. When the WinNT completes the console application data flow, the
    ''' class will set a property on the buffer telling your application that it is time to
    ''' empty it.</summary>
    <Browsable(False)> _
         Public ReadOnly Property DataBufferHandle() As Int32
        Get
            ' The handle belongs to this subsystem. Stop and Abort pass it to
            ' Manager.FreeBuffer and set it back to zero.
            Return _dataBufferHandle
        End Get
    End Property

    ''' <summary>Specifies the data encoding format.</summary>
    <Browsable(False)> _
    Public Property Encoding() As Encoding
        Get
            ' The control's encoding value is converted to the Encoding enum. ToReading,
            ' MaxReading and MinReading all branch on this value.
            Return CType(_subsystem.Encoding, Encoding)
        End Get
        Set(ByVal Value As Encoding)
            ' Changing the encoding changes MaxReading, MinReading and the conversions at
            ' once, because each of them reads the control's Encoding on every call.
            _subsystem.Encoding = Value
        End Set
    End Property

    ''' <summary>Specifies the rate at which data is acquired, or output. The 
    ''' throughput value may not be exact due to limitations of the hardware. The 
    ''' value you set is what it will be once you call the Config method or start 
    ''' the current process.  Use the MaxThroughput and MinThroughput properties of 
    ''' the Subsystem object to determine the range of the clock frequency the board 
    ''' can generate or measure.</summary>
    Public Property Frequency() As Double
        Get
            ' Returns whatever the control holds, which may differ from the requested value
            ' after clamping.
            Return _subsystem.Frequency
        End Get
        Set(ByVal Value As Double)
            ' The request is clamped to the range the board reports. For example, with a
            ' minimum of 10 and a maximum of 100000, a request of 250000 stores 100000 and a
            ' request of 5 stores 10.
            _subsystem.Frequency = Math.Min(Math.Max(Value, Me.MinThroughput), Me.MaxThroughput)
        End Set
    End Property

    ''' <summary>Specifies the channel gain</summary>
    Public Property Gain() As Double
        Get
            ' Shares the _gain field with the parameterless ChannelGain, so the two properties
            ' always read the same value.
            Return _gain
        End Get
        Set(ByVal Value As Double)
            ' Only the cached copy changes. The next ListItem assignment overwrites it with
            ' that entry's gain from the list.
            _gain = Value
        End Set
    End Property

    ''' <summary>Specifies analog bipolar gain choices for a specified gain index.
    ''' For unipolar software gain settings, the range's high limit is used.  
    ''' Use the NumberOfGains property to determine the number of gains available.
    ''' Then pass values from 0 to NumberOfGains - 1 to this property to determine
    ''' the gain available.</summary>
    ''' <remarks>
    ''' Use the Subsystem.GainValues property to obtain the gain values possible to
    ''' set with this subsystem.</remarks>
    <Browsable(False)> _
         Public ReadOnly Property GainValue(ByVal gainIndex As Short) As Double
        Get
            ' The index selects one of the gains the board offers. It is passed to the control
            ' unchanged.
            Return _subsystem.get_GainValues(gainIndex)
        End Get
    End Property

    ''' <summary>Specifies the full path file name to use when saving data</summary>
    <Browsable(False)> _
    Public Property FilePathName() As String
        Get
            ' Stored only; nothing in this class reads or writes a file.
            Return _filePathName
        End Get
        Set(ByVal Value As String)
            ' Stored without validation, so an empty or invalid path is accepted here.
            _filePathName = Value
        End Set
    End Property

    ''' <summary>True if new data are available.</summary>
    <Browsable(False)> _
    Public ReadOnly Property HasNewData() As Boolean
        Get
            ' Set by derived subsystems through the protected field. This class never changes
            ' it.
            Return _hasNewData
        End Get
    End Property

    ''' <summary>Specifies a unique name of this instance of a subsystem.</summary>
    Public Property InstanceName() As String
        Get
            ' An empty name falls back to ToString, which in turn falls back to the base type
            ' name. The fallback never recurses.
            If Not _instanceName Is Nothing AndAlso _instanceName.Length > 0 Then
                Return _instanceName
            Else
                Return Me.ToString()
            End If
        End Get
        Set(ByVal Value As String)
            ' The name appears in the status messages built by Open, Close and onInstantiate.
            _instanceName = value
        End Set
    End Property

    ''' <summary>Returns true if the device is open.</summary>
    <Browsable(False)> _
    Public Property IsOpen() As Boolean
        Get
            ' Both conditions are needed. A local flag that says open is overruled when the
            ' Manager no longer reports the subsystem open, for example after its handle has
            ' been released elsewhere.
            Dim Result As Boolean = Me._isOpen AndAlso Manager.IsOpen(Me)
            Return Result
        End Get
        Set(ByVal Value As Boolean)
            ' The setter writes only the local flag. The getter still returns False unless the
            ' Manager agrees.
            Me._isOpen = value
        End Set
    End Property

    ''' <summary>Specifies the status of data retrieval during a read event
    ''' </summary>
    <Browsable(False)> _
    Public Property IsProcessBufferDone() As Boolean
        Get
            ' A plain flag. IsRetrieveReadings also sets it to True.
            Return _isProcessBufferDone
        End Get
        Set(ByVal Value As Boolean)
            ' No side effects; callers use it to track whether processing of the last buffer
            ' has finished.
            _isProcessBufferDone = Value
        End Set
    End Property

    ''' <summary>
    ''' Enabling retrieval also marks the previous buffer as processed, so the first read after
    ''' enabling is not held up by a stale state. Disabling leaves _isProcessBufferDone
    ''' unchanged.
    ''' </summary>
    Public Property IsRetrieveReadings() As Boolean
        Get
            Return Me._isRetrieveReadings
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Only the True transition touches the buffer-done flag.
                Me._isProcessBufferDone = True
            End If
            Me._isRetrieveReadings = value
        End Set
    End Property

    ''' <summary>Returns True if the subsystem is running a queue or in single mode.</summary>
    <Browsable(False)> _
    Public ReadOnly Property Running() As Boolean
        Get
            ' Start sets this flag after the hardware has started, and every stop, abort,
            ' error or removal path clears it. The hardware state can still change without an
            ' event reaching this class.
            Return _running
        End Get
    End Property

    ''' <summary>Returns the last reading obtained with the GetSingleValue or GetSingleValueAsVolt 
    ''' properties of an Analog input subsystem.</summary>
    <Browsable(False)> _
    Public ReadOnly Property LastSingleReading() As Int32
        Get
            ' Stored by derived subsystems through the protected field.
            Return _lastSingleReading
        End Get
    End Property

    ''' <summary>Maximum Reading Value</summary>
    ''' <remarks>Returns the maximum binary reading value.  You can use this property 
    ''' to obtain the maximum binary data value from an A/D.  For A/Ds, the maximum 
    ''' reading value is 2^n - 1. For D/A subsystems, it is 2^n - 1, where n is the 
    ''' addressable resolution of the Digital to Analog converter.</remarks>
    <Browsable(False)> _
 Public ReadOnly Property MaxReading() As Int32
        Get
            ' With signed two's-complement encoding, the largest code is 2^(n-1) - 1; for a
            ' 12-bit resolution that is 2047.
            If _subsystem.Encoding = Encoding.TwoComplement Then
                Return Convert.ToInt32(Math.Pow(2.0, _subsystem.Resolution - 1)) - 1
            Else
                ' Every other encoding uses the full unsigned span 2^n - 1; for a 12-bit
                ' resolution that is 4095.
                Return Convert.ToInt32(Math.Pow(2.0, _subsystem.Resolution)) - 1
            End If
        End Get
    End Property

    ''' <summary>Returns a read-only value indicating the maximum throughput speed.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property MaxThroughput() As Double
        Get
            ' The board's maximum throughput comes from the extended capability query with the
            ' fixed code used here. The Frequency setter uses it as its upper clamp.
            Return _subsystem.GetSSCapsEx(61)
        End Get
    End Property

    ''' <summary>Minimum Reading Value</summary>
    ''' <remarks>Returns the minimum binary reading value.  You can use this property to 
    ''' obtain the minimum binary data value.  If the Encoding property is set to 
    ''' DE_CFIG_SIGNED_BINARY, the minimum reading value is the most negative (2^n / 2) 
    ''' where n is the resolution. For D/A subsystems, the minimum reading value is 0 
    ''' (zero).</remarks>
    <Browsable(False)> _
Public ReadOnly Property MinReading() As Int32
        Get
            ' Signed two's-complement encoding reaches down to -2^(n-1); for 12 bits that is
            ' -2048, which pairs with the 2047 from MaxReading.
            If _subsystem.Encoding = Encoding.TwoComplement Then
                Return -Convert.ToInt32(Math.Pow(2.0, _subsystem.Resolution - 1))
            Else
                ' Every other encoding starts at zero.
                Return 0
            End If
        End Get
    End Property

    ''' <summary>Returns a read-only value indicating the minimum throughput speed.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property MinThroughput() As Double
        Get
            ' The board's minimum throughput comes from the extended capability query with the
            ' fixed code used here. The Frequency setter uses it as its lower clamp.
            Return _subsystem.GetSSCapsEx(62)
        End Get
    End Property

    ''' <summary>Specifies the Queue position.  This property sets or returns the bounds of 
    ''' the array of user defined buffers.</summary>
    ''' <remarks>http://www.labtech.com/forums/viewtopic.php?t=387
    ''' Use the Queue property only in the following cases:
    ''' When acquiring data on a continuous data flow.
    ''' When using user defined buffer retriever.
    ''' Do not set the Queue property greater than 100.
    ''' Doing this may result in unpredictable behavior.
    ''' </remarks>
    <Browsable(False)> _
    Public Property Queue() As Int32
        Get
            ' Reads the control's Queue value directly.
            Return _subsystem.Queue
        End Get
        Set(ByVal Value As Int32)
            ' Passed to the control with no range check, so any bound the hardware needs must
            ' be respected by the caller.
            _subsystem.Queue = Value
        End Set
    End Property

    ''' <summary>Returns a read-only number indicating the resolution, or converter 
    ''' step size of the subsystem.  For D/A devices, this number indicates the 
    ''' resolution of the D/A converter. For digital subsystems, it returns the total 
    ''' number of bits available for the selected number of channels.</summary>
    <Browsable(False)> _
    Public ReadOnly Property Resolution() As Int32
        Get
            ' Used as n in MaxReading, MinReading and ToReading. For binary offset encoding it
            ' sets the offset 2^n.
            Return _subsystem.Resolution
        End Get
    End Property

    ''' <summary>Returns or sets the number of samples to acquire with each buffer.</summary>
    Public Property SampleCount() As Int32
        Get
            ' A local value, separate from BufferSize.
            Return _sampleCount
        End Get
        Set(ByVal Value As Int32)
            ' Stored without validation.
            _sampleCount = Value
        End Set
    End Property

    ''' <summary>Each Class instance is automatically assigned a serial number equivalent to the board's
    ''' serial number.</summary>
    <Browsable(False)> _
 Public ReadOnly Property SerialNumber() As String
        Get
            ' The Manager supplies the identifier, and it is turned into text with
            ' Gopher.CultureInfo. The value is read each time the property is accessed, not
            ' when the instance is created.
            Return Manager.DeviceUniqueId(Me).ToString(Gopher.CultureInfo)
        End Get
    End Property

    ''' <summary>Returns a status message.</summary>
    <Browsable(False)> _
    Public ReadOnly Property StatusMessage() As String
        Get
            ' Holds the text of the last failure message, or "Hardware disconnected" after a
            ' device removal.
            Return _statusMessage
        End Get
    End Property

    ''' <summary> Provides access to the DTAcq32 component. </summary>
    Friend ReadOnly Property AcquisitionControl() As AxDTAcq32Lib.AxDTAcq32
        Get
            ' Friend, so code in the same assembly can reach the raw ActiveX control. The
            ' Dataflow setter writes through this accessor.
            Return _subsystem
        End Get
    End Property

    ''' <summary>Returns the unique identifier of this instance.</summary>
    <Browsable(False)> _
    Public ReadOnly Property UniqueId() As Int32
        Get
            ' The per-instance id taken from the shared counter in onInstantiate. It is
            ' distinct from SerialNumber, which comes from the device.
            Return _id
        End Get
    End Property

    ''' <summary>the number of samples retrieved.  This value changes with every read event.</summary>
    <Browsable(False)> _
    Public ReadOnly Property ValidSampleCount() As Int32
        Get
            ' Updated by derived subsystems through the protected field after each read.
            Return Me._validSampleCount
        End Get
    End Property

    Public Property UseDma() As Boolean
        Get
            ' True only when the control's DmaUsage is UseDmaIfAvailable; any other setting
            ' reads as False.
            Return _subsystem.DmaUsage = DmaUsage.UseDmaIfAvailable
        End Get
        Set(ByVal value As Boolean)
            ' DMA is requested only when the GetSSCaps query used here returns a value above
            ' zero. Otherwise the setter falls back to no DMA, so setting True on such a board
            ' still reads back False.
            If value Then

                ' before setting, determine if DMA is supported.
                If _subsystem.GetSSCaps(6) > 0 Then

                    ' Specify to use DMA if the subsystem supports DMA.
                    _subsystem.DmaUsage = DmaUsage.UseDmaIfAvailable
                Else

                    ' Specify not to use DMA
                    _subsystem.DmaUsage = DmaUsage.DontUseDma
                End If
            Else

                ' Specify not to use DMA
                _subsystem.DmaUsage = DmaUsage.DontUseDma
            End If
        End Set
    End Property

    ''' <summary>Specifies the wrap mode.  For boards that support 
    ''' All subsystem properties this property specifies whether the subsystem 
    ''' will wrap in a pre- or post-trigger wrap mode. Depending on the board,
    ''' a true pre-trigger buffer wrap operation is not supported</summary>
    Public Property WrapMode() As WrapMode
        Get
            ' Goes straight to the control's WrapMode.
            Return _subsystem.WrapMode
        End Get
        Set(ByVal Value As WrapMode)
            ' Like the other settings, it takes effect on the next Config or Start.
            _subsystem.WrapMode = Value
        End Set
    End Property

#End Region

#Region " DISPOSE ManagedObject (Managed) "

    ''' <summary>
    ''' Performs the Dispose for all managed objects.
    ''' </summary>
    ''' <remarks>
    ''' <para>Use this method to dispose managed objects, including event handlers</para>
    ''' <para>Overrides must insure that they call their base method:</para>
    ''' <code>
    ''' MyBase.onDisposeManagedObject()
    ''' Me.FreeBuffers()
    ''' </code>
    ''' </remarks>
    Private Sub onDisposeManagedResources()

        ' The step order here is fixed. FreeBuffers requires _subsystem, so the buffers and
        ' the data buffer are freed before the handle is released and the control reference is
        ' cleared.
        Me.FreeBuffers()

        If _dataBufferHandle <> 0 Then
            Manager.FreeBuffer(_dataBufferHandle)
            ' Zeroing the handle keeps a later Stop or Abort from freeing the same buffer a
            ' second time.
            _dataBufferHandle = 0
        End If

        ' release the device from use. 
        Manager.ReleaseHandle(Me)
        ' After this line, any member that uses _subsystem fails. FreeBuffers and Open throw
        ' ArgumentNullException; most other members fail on the null reference.
        _subsystem = Nothing

    End Sub

#End Region

#Region " HANDLE HARDWARE EVENTS "

#Region " METHODS "

    ''' <summary>Disconnects the board.</summary>
    Private Sub onHardwareDisconnected(ByVal e As System.EventArgs)
        ' Close runs first, so the buffers and handle are released before subscribers hear of
        ' the disconnection. The status message is set only if Close succeeds.
        Try
            Close()
            _statusMessage = "Hardware disconnected"
        Catch
            ' A failure in Close is rethrown unchanged. The Finally block still raises
            ' Disconnected before the exception leaves this method.
            Throw
        Finally
            ' alert the owner
            RaiseEvent Disconnected(Me, e)
        End Try
    End Sub

    ''' <summary>Occurs when a new instance of the object is instantiated</summary>
    Private Function onInstantiate() As Boolean

        ' The counter is shared by all instances and is incremented before being copied. The
        ' first Subsystem created gets id 1, the next gets 2, and so on.
        Try

            ' assign a unique Id to this sub-system instance
            _uniqueId += 1
            ' The copy freezes this instance's id, so later instances do not change it.
            _id = _uniqueId

            ' Set the control styles
            Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)

            ' Double buffering with painting in WM_PAINT and redraw on resize reduces flicker
            ' for the hosted control.
            Return True

        Catch ex As BaseException
            _statusMessage = String.Format(Application.CurrentCulture, "{0} failed initializing", Me.InstanceName)
            ' The failure is wrapped with the instance name, so a constructor exception
            ' identifies which subsystem failed.
            Throw New BaseException(_statusMessage, ex)
        End Try

    End Function

    ''' <summary>
    ''' An overridable hook that runs before the public BufferDone event is raised. A derived
    ''' subsystem can process the completed buffer here before clients are notified.
    ''' </summary>
    Protected Overridable Sub OnBufferDone()
    End Sub

#End Region

#Region " METHODS: EVENTS "

    Private Sub _subsystem_BufferDone(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.BufferDone
        ' The hook runs before the event, so derived state such as buffer counts is already
        ' updated when subscribers run.
        OnBufferDone()
        ' The ActiveX control's sender is forwarded, not Me, so subscribers receive the inner
        ' control as sender.
        RaiseEvent BufferDone(sender, e)
    End Sub

    Private Sub _subsystem_DeviceRemoval(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.DeviceRemoval
        ' As in Close, this assertion fires only when a debugger is attached.
        Debug.Assert(Not Debugger.IsAttached, "The device was removed.")
        ' DeviceRemoval and HandleDestroyed events fire if/when the device is removed.

        ' set running status
        _running = False

        ' alert the client
        Me.onHardwareDisconnected(New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Finishing a finite queue marks the subsystem idle. No public event is raised.
    ''' </summary>
    Private Sub _subsystem_DTConnectDone(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.DTConnectDone
        ' The DTConnectDone event fires after you stop a process in a Finite queue.  
        ' It also fires in single mode if you don't specify any samples when you call the 
        ' read method.  Your program does not need to process this event unless you 
        ' allow the user to perform both single and queue input.
        _running = False
    End Sub

    ''' <summary>
    ''' Stopping a continuous queue also clears the running flag without notifying clients.
    ''' </summary>
    Private Sub _subsystem_DTConnectStopped(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.DTConnectStopped
        ' The DTConnectStopped event fires after you stop a process in a Continuous queue.  
        ' Handle this event to determine when the buffer is flushed. If you stop a Finite
        ' queue before it finishes, you will receive the QueueStopped and DTConnectStopped 
        ' simultaneously.
        _running = False
    End Sub

    ''' <summary>
    ''' Creating the ActiveX window marks the subsystem closed and idle. Code that opens the
    ''' board before the handle exists will see IsOpen revert to False.
    ''' </summary>
    Private Sub _subsystem_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.HandleCreated
        _isOpen = False
        _running = False
    End Sub

    ''' <summary>
    ''' Destruction of the control's window, which also happens on device removal, resets the
    ''' local state the same way.
    ''' </summary>
    Private Sub _subsystem_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.HandleDestroyed
        _isOpen = False
        _running = False
    End Sub

    ''' <summary>
    ''' The running flag is cleared before the event is raised, so a handler that reads Running
    ''' sees False.
    ''' </summary>
    Private Sub _subsystem_OverrunError(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.OverrunError
        '** IMPORTANT: Always abort active processes before issuing a buffer flush.
        _running = False
        ' Forwards the control's sender, as BufferDone does.
        RaiseEvent OverrunError(sender, e)
    End Sub

    ''' <summary>
    ''' The flag is cleared before QueueDone is raised, so handlers can safely start a new
    ''' acquisition.
    ''' </summary>
    Private Sub _subsystem_QueueDone(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.QueueDone
        ' handle the queue done event, if no error is reported, to alert the calling application that it is time
        ' to empty the buffers by setting the semaphore.
        _running = False
        ' Traces only through the Debug listeners.
        Debug.WriteLine("Event Queue Done")
        RaiseEvent QueueDone(sender, e)
    End Sub

    ''' <summary>
    ''' A user stop on a queue clears the running flag. No public event is raised for it.
    ''' </summary>
    Private Sub _subsystem_QueueStopped(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.QueueStopped
        ' handle the queue stopped event, if no error is reported, to let the user respond to the 
        ' user break in any manner.
        _running = False
    End Sub

    ''' <summary>
    ''' Treated like an overrun: the flag is cleared first, and then the error is forwarded.
    ''' </summary>
    Private Sub _subsystem_TriggerError(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.TriggerError
        '** IMPORTANT: Always abort active processes before issuing a buffer flush.
        _running = False
        RaiseEvent TriggerError(sender, e)
    End Sub

    ''' <summary>
    ''' Underruns only clear the running flag. Unlike overrun and trigger errors, no event is
    ''' raised to clients.
    ''' </summary>
    Private Sub _subsystem_UnderrunError(ByVal sender As Object, ByVal e As System.EventArgs) Handles _subsystem.UnderrunError
        '** IMPORTANT: Always abort active processes before issuing a buffer flush.
        _running = False
    End Sub

#End Region

#End Region

#Region " EVENT HANDLERS "


    ''' <summary>Occurs every time a buffer is filled when working with a queue or 
    ''' a single pass data flow while working in buffered mode.</summary>
    Public Event BufferDone(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>Occurs when the board overruns.
    ''' This property can cause a BaseException to be raised if the AutoSync property 
    ''' of the board object is set to false. For example, if the data on a PCMCIA or 
    ''' USB board is not read fast enough to keep up with the input data stream, an 
    ''' overrun error occurs.
    ''' </summary>
    Public Event OverrunError(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>Occurs when the AI requires a trigger, but the current acquisition is not triggered
    ''' quickly enough. This error does not depend on the time between acquisitions, only the
    ''' time between when the start command is issued to when the acquisition completes.</summary>
    Public Event TriggerError(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>Occurs when a Finite queue is finished, empty or full, depending on the data flow.</summary>
    Public Event QueueDone(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>Occurs in the environment where another program was started with the 
    ''' use of the board.</summary>
    Public Event Disconnected(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " PUBLIC MEMEBERS "

    ''' <summary>Specifies the part number or other name that identifies this subsystem
    '''   instance.
    ''' </summary>
    Private _instanceName As String = "Subsystem"

    ''' <summary>Specifies the number of data buffers available for subsystem operation.</summary>
    Private _bufferCount As Int32

    ''' <summary>Returns the buffer currently being operated on.</summary>
    Protected _bufferHandle As Int32

    ''' <summary>Returns the buffer currently defined.</summary>
    Protected _bufferNumber As Int32

    ''' <summary>Specifies the length Of the buffer.</summary>
    Private _bufferSize As Int32

    ''' <summary>Specifies the list index of the selected channel.  Note: This allows
    ''' you to set channel numbers that are not in the current 
    ''' channel list.  If Channel is set to a member of the channel list, then ChannelList 
    ''' will equal the index of that member.  Otherwise, ChannelList equals -1.</summary>
    Private _listItem As Int16

    ''' <summary>Specifies the channel number.  One use of this property is when
    ''' a multiplexed input board is being used, such as the 
    ''' CIO-DAS08-AOL is configured with ResistorSets = 2 option.  In this configuration, 
    ''' analog channels 0-3 are on a single channel resistor module, but after a 
    ''' channel change can be programmed for differential operation.  This case 
    ''' set channel = 3 when acquiring the Differential data and 
    ''' set = 0 when acquiring the single ended data returns the voltage for channel 3
    ''' set for differential operation.</summary>
    Private _channelNumber As Int32

    ''' <summary>Returns the handle for the data buffer.</summary>
    Protected _dataBufferHandle As Int32

    ''' <summary>Specifies the channel gain.</summary>
    Private _gain As Double = 1.0F

    ''' <summary>
    ''' Backs FilePathName and starts empty.
    ''' </summary>
    Private _filePathName As String = String.Empty

    ''' <summary>True if new data are available.</summary>
    Protected _hasNewData As Boolean

    ''' <summary>Returns true if the board is open.</summary>
    Private _isOpen As Boolean

    ''' <summary>Specifies if data retrieval completed before the next read event
    ''' occurs.</summary>
    Private _isProcessBufferDone As Boolean

    ''' <summary>
    ''' Gets or sets the condition for continuous data reading.
    ''' </summary>
    Private _isRetrieveReadings As Boolean

    ''' <summary>Specifies the state of the subsystem during a double buffered 
    ''' continuous operation where a read event occSurs before 
    ''' acquisition and setting Up of the next buffer is complete.</summary>
    Private _running As Boolean

    ''' <summary>Returns the value from the last single input.</summary>
    Protected _lastSingleReading As Int32

    ''' <summary>number of samples to acquire with each buffer.</summary>
    Private _sampleCount As Int32

    ''' <summary>
    ''' Starts empty and is overwritten by each failure path and by a device removal.
    ''' </summary>
    Private _statusMessage As String = String.Empty

    ' unique identifier of this instance
    Private Shared _uniqueId As Int32

    ''' <summary>
    ''' This instance's copy of the shared counter, assigned once during construction.
    ''' </summary>
    Private _id As Int32

    ''' <summary>
    ''' Contains the number of valid samples retrieved by a read method.  
    ''' The samples may or may not be retrieved depending on the integrity of the samples and 
    ''' parameter setting impacting the data integrity.
    ''' </summary>
    Protected _validSampleCount As Int32

#End Region

End Class
