/*
 * Declares the dispatch-only interface that DTAcq32Class implements. Each call is made through
 * IDispatch::Invoke with the member's DispId rather than through a vtable slot, so the ids, not
 * the declaration order, decide which member runs. The members and ids mirror the class one for
 * one, and a member changed in one place but not the other breaks that match. Indexed properties
 * again appear as get_/set_ methods that share one id.
 */
namespace DTAcq32Lib
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// This Guid names the interface and differs from the class Guid. InterfaceIsIDispatch makes
  /// every call late-bound. FHidden keeps the interface out of normal type browsing, and
  /// FDispatchable marks it as usable through IDispatch.
  /// </summary>
  [ComImport(), Guid("ECCBA8A6-1F6D-11CF-B697-0020AFEB10A0"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
  public partial interface _DDTAcq32
  {
    /// <summary>
    /// Arguments are packed into VARIANTs in declaration order and the result is unpacked from one,
    /// so a parameter or return type changed here must still agree with what the control expects
    /// for that DispId.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(43)]
    void Config();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(44)]
    void Start();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(45)]
    void Stop();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(46)]
    void Abort();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(47)]
    void Pause();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(48)]
    void Continue();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(49)]
    void Flush();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(50)]
    void Reset();

    /// <summary>
    /// The order channel, gain, value must match the class declaration, since positional arguments
    /// are matched by place, not by name.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(51)]
    void PutSingleValue(int uiChannel, double dGain, int lValue);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(52)]
    int GetSingleValue(int uiChannel, double dGain);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(53)]
    int CTReadEvents();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(54)]
    void MeasureFrequency(double dCountDuration);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(55)]
    void EnumBoards();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(56)]
    void EnumSS();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(57)]
    void EnumSSCaps(short uiCap);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(58)]
    void ClearError();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(59)]
    void DTConnectBurst(int TransferSize, int TransferCount);

    /// <summary>
    /// The three capability queries take the same kind of short selector but return short, int and
    /// double, so reading a capability with the wrong method changes how its value is interpreted.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(60)]
    short GetDevCaps(short olDc);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(61)]
    int GetSSCaps(short OlSSc);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(62)]
    double GetSSCapsEx(short OlSSc);
    /// <summary>
    /// For a property put, the value p1 goes as the named property-put argument and the index as a
    /// positional one. For example, set_GainList(0, 1.0) writes entry 0, and get_GainList(0) then
    /// reads entry 0 through the same DispId 64.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(64)]
    double get_GainList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(64)]
    void set_GainList(short index, double p1);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(65)]
    double get_FilterList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(65)]
    void set_FilterList(short index, double p1);

    /// <summary>
    /// These lists declare only getters, so no put request can be issued for them through this
    /// interface.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(66)]
    short get_ResolutionValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(67)]
    double get_MinRangeValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(68)]
    double get_MaxRangeValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(69)]
    double get_GainValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(70)]
    double get_FilterValues(short index);
    /// <summary>
    /// The bool is passed as a COM boolean inside the VARIANT for both the get and the put under
    /// DispId 71.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(71)]
    bool get_InhibitList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(71)]
    void set_InhibitList(short index, bool p1);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(72)]
    int get_DIOList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(72)]
    void set_DIOList(short index, int p1);

    /// <summary>
    /// Both list getters return a BSTR, which the marshaler turns into a managed string before the
    /// call returns.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(73)]
    [return: MarshalAs(UnmanagedType.BStr)]
    string get_SubSystemList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(74)]
    [return: MarshalAs(UnmanagedType.BStr)]
    string get_BoardList(short index);

    /// <summary>
    /// The argument selects a queue rather than indexing a list.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(75)]
    short get_QueueSize(short uiQueue);

    /// <summary>
    /// PowerOn and PowerOff take no arguments, so they act on the control as a whole.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(76)]
    void PowerOn();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(77)]
    void PowerOff();

    /// <summary>
    /// The id -552 is in the OLE-reserved negative range, so it must stay as it is to reach the
    /// same member as the class declaration.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(-552)]
    void AboutBox();
  }
}
