/*
 * The rest of _DDTAcq32: the control's 52 properties, each under the DispId that AxDTAcq32 gives it,
 * and the indexed ChannelList (DispId 63, between GetSSCapsEx and GainList) as a get_/set_ pair.
 */
namespace DTAcq32Lib
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  public partial interface _DDTAcq32
  {
    /// <summary>
    /// ChannelList is an indexed property that C# cannot declare on an interface, so it appears as
    /// a get_/set_ pair under one DispId, 63. The invoke kind decides which access runs: property
    /// get for get_ChannelList and property put for set_ChannelList. For example,
    /// set_ChannelList(2, 5) writes 5 into entry 2, and get_ChannelList(2) then reads that entry.
    /// Both the index and the value are 16-bit shorts.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(63)]
    short get_ChannelList(short index);
    /// <summary>
    /// Here p1 is the new entry value and index selects the entry. If the parameter order is
    /// swapped, each call writes to the wrong entry, because dispatch matches these arguments by
    /// position and role rather than by name.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(63)]
    void set_ChannelList(short index, short p1);

    /// <summary>
    /// The attributes sit on each accessor rather than on the property because MethodImpl applies
    /// to methods only. Every property here declares both get and set, so both a get and a put can
    /// be issued under the same DispId.
    /// </summary>
    [DispId(1)]
    int hDass { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// Frequency travels as a double, so 1234567.8 keeps its digits here. The MeasureDone event, by
    /// contrast, delivers its frequency as a float.
    /// </summary>
    [DispId(2)]
    double Frequency { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(3)]
    short DmaUsage { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// TriggeredScan is a short while enumTriggeredScan is int-based, so a value must be cast
    /// before it is assigned. For example, (short)enumTriggeredScan.EnableTrigScan gives 1.
    /// </summary>
    [DispId(4)]
    short TriggeredScan { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(5)]
    short ChannelType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(6)]
    short Encoding { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(7)]
    short Trigger { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(8)]
    short ClockSource { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(9)]
    double RetriggerFreq { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(10)]
    int ClockDivider { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(11)]
    short Resolution { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(12)]
    short Range { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// MinRange and MaxRange are floats, but the get_MinRangeValues and get_MaxRangeValues lists
    /// return doubles. Copying a list entry into these properties therefore needs an explicit cast
    /// and keeps only single precision.
    /// </summary>
    [DispId(13)]
    float MinRange { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(14)]
    float MaxRange { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(15)]
    short DataFlow { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(16)]
    short WrapMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(17)]
    short GateType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(18)]
    short PulseType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(19)]
    double PulseWidth { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(20)]
    short CTMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(21)]
    short CascadeMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(22)]
    int RESERVED { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// These four counts are shorts, the same type as the index parameter of the list getters. A
    /// value read from them can therefore be passed as an index without conversion.
    /// </summary>
    [DispId(23)]
    short numResolutions { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(24)]
    short numRanges { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(25)]
    short numGains { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(26)]
    short numFilters { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(27)]
    int Queue { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// SyncDIOUsage is a short, so an enumSyncDIOUsage value needs a cast. For example,
    /// (short)enumSyncDIOUsage.Enable gives 1.
    /// </summary>
    [DispId(28)]
    short SyncDIOUsage { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// DTConnectXferSize and DTConnectXferCount are ints, matching the TransferSize and
    /// TransferCount parameters of DTConnectBurst. Values can move between them without conversion.
    /// </summary>
    [DispId(29)]
    int DTConnectXferSize { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(30)]
    int DTConnectXferCount { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(31)]
    short numSubSystems { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(32)]
    short SubSystem { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// SubSysType and SubSysElement are shorts, the same types as the SSType and SSElement
    /// arguments of the EnumSubsystems event. A handler can assign those arguments to these
    /// properties directly.
    /// </summary>
    [DispId(33)]
    short SubSysType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(34)]
    short SubSysElement { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(35)]
    int hDev { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(36)]
    short numBoards { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(37)]
    int ListSize { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// String properties need two marshalling attributes, one on each accessor. Getters use return:
    /// because the BSTR is their result, and setters use param: because the BSTR arrives as the
    /// implicit value parameter.
    /// </summary>
    [DispId(38)]
    string Board { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }

    /// <summary>
    /// RetriggerMode is a short, so enumRetriggerMode values need a cast. For example,
    /// (short)enumRetriggerMode.InternalRetrigger gives 1.
    /// </summary>
    [DispId(39)]
    short RetriggerMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// LastError is a 32-bit int, the same width as the lStatus argument of the SSEventDone event.
    /// </summary>
    [DispId(40)]
    int LastError { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(41)]
    string LastErrDescription { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }

    [DispId(42)]
    string DeviceName { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }

    /// <summary>
    /// The property ids jump from 42 to 78 because ids 43 through 77 are all taken by the methods
    /// and indexed lists in the other part of this interface. A new member therefore cannot reuse
    /// any number from 1 to 85. It has to take whatever id the control's type library assigns it.
    /// </summary>
    [DispId(78)]
    short Retrigger { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(79)]
    int MultiScanCount { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(80)]
    short PreTrigger { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(81)]
    short MeasureStartEdge { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(82)]
    short MeasureStopEdge { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(83)]
    short ClockPrescale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(84)]
    short X4Scaling { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    [DispId(85)]
    short IndexInput { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// -515 is the standard OLE dispatch id for a control's window handle. The control answers to
    /// that number regardless of the member's name, so it has to stay fixed.
    /// </summary>
    [DispId(-515)]
    short hWnd { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

    /// <summary>
    /// -518 is the standard OLE dispatch id for a caption. Like the other string properties here,
    /// its get and set are marshalled as BSTR.
    /// </summary>
    [DispId(-518)]
    string Caption { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }
  }
}
