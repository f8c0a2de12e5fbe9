/*
 * The rest of DTAcq32Class: the control's 52 properties, each under the DispId that AxDTAcq32 gives it,
 * and the indexed ChannelList (DispId 63, between GetSSCapsEx and GainList) as a get_/set_ pair.
 * The add_/remove_ methods of _DDTAcq32Events_Event are extern too: the runtime wires them to the
 * object's connection point.
 */
namespace DTAcq32Lib
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  public partial class DTAcq32Class
  {
    /// <summary>
    /// SpecialName and the DispId 63 that this getter shares with set_ChannelList make the two one
    /// indexed property. For example, set_ChannelList(0, 5) sends index 0 and value 5 to the same
    /// member that get_ChannelList(0) reads. Nothing checks the index on the managed side.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(63)]
    public virtual extern short get_ChannelList(short index);
    /// <summary>
    /// Both the index and the value are short. An int value has to be cast to reach this setter,
    /// and the cast wraps out-of-range numbers, so (short)40000 arrives as -25536 with no error
    /// raised here.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(63)]
    public virtual extern void set_ChannelList(short index, short p1);

    /// <summary>
    /// Properties with DispIds 1 to 42 follow declaration order with no gaps. Each getter and
    /// setter is extern, so every read calls into the control again rather than returning a managed
    /// copy. hDass is a plain 32-bit int on both sides.
    /// </summary>
    [DispId(1)]
    public virtual extern int hDass { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// Frequency crosses as a 64-bit double. A value read back comes from the control, so it can
    /// differ from the one written if the control adjusts it.
    /// </summary>
    [DispId(2)]
    public virtual extern double Frequency { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(3)]
    public virtual extern short DmaUsage { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(4)]
    public virtual extern short TriggeredScan { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(5)]
    public virtual extern short ChannelType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(6)]
    public virtual extern short Encoding { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// Trigger, ClockSource and the other short-typed settings take any 16-bit value. Only the
    /// control decides which values it accepts, because no managed code stands between caller and
    /// control.
    /// </summary>
    [DispId(7)]
    public virtual extern short Trigger { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(8)]
    public virtual extern short ClockSource { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// RetriggerFreq is a double like Frequency, while ClockDivider, which follows it, is an int.
    /// </summary>
    [DispId(9)]
    public virtual extern double RetriggerFreq { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(10)]
    public virtual extern int ClockDivider { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(11)]
    public virtual extern short Resolution { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(12)]
    public virtual extern short Range { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// MinRange and MaxRange are float, but get_MinRangeValues and get_MaxRangeValues return
    /// double. Copying a listed value into these properties needs an explicit narrowing cast: 10.0
    /// stays exact, but 0.1 becomes 0.100000001490116.
    /// </summary>
    [DispId(13)]
    public virtual extern float MinRange { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(14)]
    public virtual extern float MaxRange { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(15)]
    public virtual extern short DataFlow { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(16)]
    public virtual extern short WrapMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(17)]
    public virtual extern short GateType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(18)]
    public virtual extern short PulseType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// PulseWidth is the only double in this run of otherwise short-typed counter settings, from
    /// GateType at 17 to CascadeMode at 21.
    /// </summary>
    [DispId(19)]
    public virtual extern double PulseWidth { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(20)]
    public virtual extern short CTMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(21)]
    public virtual extern short CascadeMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// RESERVED is declared with a getter and a setter like every other property here, and it keeps
    /// DispId 22 so that the ids after it stay in place.
    /// </summary>
    [DispId(22)]
    public virtual extern int RESERVED { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// The four counts from here to DispId 26 are short, the same type as the index parameter of
    /// get_ResolutionValues, get_MinRangeValues, get_GainValues and get_FilterValues. They also
    /// have setters, so the interface itself does not stop a caller from writing them.
    /// </summary>
    [DispId(23)]
    public virtual extern short numResolutions { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(24)]
    public virtual extern short numRanges { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(25)]
    public virtual extern short numGains { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(26)]
    public virtual extern short numFilters { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// Queue is an int here, while get_QueueSize takes a short selector and returns a short.
    /// </summary>
    [DispId(27)]
    public virtual extern int Queue { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(28)]
    public virtual extern short SyncDIOUsage { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// DTConnectXferSize and DTConnectXferCount are int, matching the TransferSize and
    /// TransferCount parameters that DTConnectBurst takes under DispId 59.
    /// </summary>
    [DispId(29)]
    public virtual extern int DTConnectXferSize { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(30)]
    public virtual extern int DTConnectXferCount { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// numSubSystems and the three SubSys settings after it are all short, like the index of
    /// get_SubSystemList.
    /// </summary>
    [DispId(31)]
    public virtual extern short numSubSystems { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(32)]
    public virtual extern short SubSystem { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(33)]
    public virtual extern short SubSysType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(34)]
    public virtual extern short SubSysElement { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// hDev, like hDass, is an int property with both accessors.
    /// </summary>
    [DispId(35)]
    public virtual extern int hDev { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// numBoards is a short, the same type as the index passed to get_BoardList.
    /// </summary>
    [DispId(36)]
    public virtual extern short numBoards { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// ListSize is an int, wider than the short index that every indexed list in the class takes.
    /// </summary>
    [DispId(37)]
    public virtual extern int ListSize { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// With BStr on both the return and the parameter, the marshaler turns a managed string into a
    /// new BSTR on set and a returned BSTR back into a string on get. A null string crosses as a
    /// null BSTR.
    /// </summary>
    [DispId(38)]
    public virtual extern string Board { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }

    [DispId(39)]
    public virtual extern short RetriggerMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// LastError is an int and LastErrDescription a string. Both are ordinary read-write dispatch
    /// properties, so code can assign them as well as read them.
    /// </summary>
    [DispId(40)]
    public virtual extern int LastError { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(41)]
    public virtual extern string LastErrDescription { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }

    /// <summary>
    /// DeviceName is the last of the ids running from 1 to 42. Ids 43 to 77 belong to the methods
    /// and indexed lists of the class, which is why the next property starts at 78.
    /// </summary>
    [DispId(42)]
    public virtual extern string DeviceName { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }

    /// <summary>
    /// Retrigger at 78 sits next to RetriggerFreq at 9 and RetriggerMode at 39, but each is a
    /// separate dispatch member with its own id.
    /// </summary>
    [DispId(78)]
    public virtual extern short Retrigger { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// MultiScanCount is the only int among the properties numbered 78 to 85. The rest, through
    /// IndexInput, are short.
    /// </summary>
    [DispId(79)]
    public virtual extern int MultiScanCount { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(80)]
    public virtual extern short PreTrigger { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(81)]
    public virtual extern short MeasureStartEdge { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(82)]
    public virtual extern short MeasureStopEdge { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(83)]
    public virtual extern short ClockPrescale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(84)]
    public virtual extern short X4Scaling { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(85)]
    public virtual extern short IndexInput { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// -515 is the standard OLE dispatch id for a window handle property, so hosts look it up by
    /// that number. Like the other negative ids, it must keep this exact value. The property is
    /// typed short here.
    /// </summary>
    [DispId(-515)]
    public virtual extern short hWnd { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// -518 is the standard OLE dispatch id for a Caption property. Its string crosses as a BSTR in
    /// both directions, as Board does.
    /// </summary>
    [DispId(-518)]
    public virtual extern string Caption { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }

    /// <summary>
    /// The add_/remove_ methods carry no DispId, unlike every member above. They are not dispatch
    /// calls, and they satisfy _DDTAcq32Events_Event only by matching its names and signatures, so
    /// renaming one breaks that implementation.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_BufferDone(_DDTAcq32Events_BufferDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_BufferDone(_DDTAcq32Events_BufferDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_BufferReused(_DDTAcq32Events_BufferReusedEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_BufferReused(_DDTAcq32Events_BufferReusedEventHandler handler);
    /// <summary>
    /// The DTConnect pairs take their own handler types, one for DTConnectDone and one for
    /// DTConnectStopped, so a handler of one cannot be attached to the other.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_DTConnectDone(_DDTAcq32Events_DTConnectDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_DTConnectDone(_DDTAcq32Events_DTConnectDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_DTConnectStopped(_DDTAcq32Events_DTConnectStoppedEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_DTConnectStopped(_DDTAcq32Events_DTConnectStoppedEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_DeviceRemoval(_DDTAcq32Events_DeviceRemovalEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_DeviceRemoval(_DDTAcq32Events_DeviceRemovalEventHandler handler);
    /// <summary>
    /// add_EnumBoards attaches a handler for the EnumBoards event. It is a different member from
    /// the EnumBoards() method at DispId 55, which takes no delegate.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_EnumBoards(_DDTAcq32Events_EnumBoardsEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_EnumBoards(_DDTAcq32Events_EnumBoardsEventHandler handler);
    /// <summary>
    /// add_EnumSSCaps likewise differs from the EnumSSCaps(short) method at DispId 57, which takes
    /// a short and no handler.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_EnumSSCaps(_DDTAcq32Events_EnumSSCapsEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_EnumSSCaps(_DDTAcq32Events_EnumSSCapsEventHandler handler);
    /// <summary>
    /// The event pair is named EnumSubsystems, while the method at DispId 56 is named EnumSS.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_EnumSubsystems(_DDTAcq32Events_EnumSubsystemsEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_EnumSubsystems(_DDTAcq32Events_EnumSubsystemsEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_IoComplete(_DDTAcq32Events_IoCompleteEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_IoComplete(_DDTAcq32Events_IoCompleteEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_MeasureDone(_DDTAcq32Events_MeasureDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_MeasureDone(_DDTAcq32Events_MeasureDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_OverrunError(_DDTAcq32Events_OverrunErrorEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_OverrunError(_DDTAcq32Events_OverrunErrorEventHandler handler);
    /// <summary>
    /// PreTrigBufferDone has its own handler type, separate from BufferDone, so a handler attached
    /// to one event does not receive the other.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_PreTrigBufferDone(_DDTAcq32Events_PreTrigBufferDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_PreTrigBufferDone(_DDTAcq32Events_PreTrigBufferDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_QueueDone(_DDTAcq32Events_QueueDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_QueueDone(_DDTAcq32Events_QueueDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_QueueStopped(_DDTAcq32Events_QueueStoppedEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_QueueStopped(_DDTAcq32Events_QueueStoppedEventHandler handler);
    /// <summary>
    /// The SSEventDone and SSEventError pairs are separate; a handler has to be attached to each
    /// one to receive both.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_SSEventDone(_DDTAcq32Events_SSEventDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_SSEventDone(_DDTAcq32Events_SSEventDoneEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_SSEventError(_DDTAcq32Events_SSEventErrorEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_SSEventError(_DDTAcq32Events_SSEventErrorEventHandler handler);
    /// <summary>
    /// TriggerError and UnderrunError, with OverrunError above, each take their own handler type.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_TriggerError(_DDTAcq32Events_TriggerErrorEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_TriggerError(_DDTAcq32Events_TriggerErrorEventHandler handler);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void add_UnderrunError(_DDTAcq32Events_UnderrunErrorEventHandler handler);
    /// <summary>
    /// remove_UnderrunError ends the 18 add_/remove_ pairs, which stand in the same order here as
    /// in _DDTAcq32Events_Event.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void remove_UnderrunError(_DDTAcq32Events_UnderrunErrorEventHandler handler);
  }
}
