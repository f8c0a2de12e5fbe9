/*
 * Exposes a COM control as a managed class whose members are all extern calls with no managed
 * body, so the runtime forwards each call to the COM object named by the class Guid and hands back
 * its result unchanged. The members fall into three groups: action methods for acquisition
 * control, single-value reads and writes, counting, enumeration and power; capability queries that
 * take a short selector; and indexed properties written as get_/set_ pairs that share one DispId.
 * The class declares no fields, so every setting lives in the COM object between calls. Its
 * DispIds match those of _DDTAcq32, so a call through the class or through that interface reaches
 * the same member.
 */
namespace DTAcq32Lib
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// The Guid picks the COM class to create. ComSourceInterfaces takes a null-terminated list of
  /// event interface names, which lets the runtime wire the events of _DDTAcq32Events_Event to the
  /// object's connection points. The TypeLibType flags mark the class as creatable, licensed and a
  /// control.
  /// </summary>
  [ComImport()]
  [Guid("ECCBA8A5-1F6D-11CF-B697-0020AFEB10A0")]
  [ClassInterface(ClassInterfaceType.None)]
  [ComSourceInterfaces("DTAcq32Lib._DDTAcq32Events\0\0")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl)]
  public partial class DTAcq32Class : _DDTAcq32, DTAcq32, _DDTAcq32Events_Event
  {
    /// <summary>
    /// Every member is invoked by its DispId, so each number must stay equal to the one in
    /// _DDTAcq32 and in the type library; a changed id would call a different member or fail.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(43)]
    public virtual extern void Config();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(44)]
    public virtual extern void Start();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(45)]
    public virtual extern void Stop();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(46)]
    public virtual extern void Abort();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(47)]
    public virtual extern void Pause();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(48)]
    public virtual extern void Continue();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(49)]
    public virtual extern void Flush();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(50)]
    public virtual extern void Reset();

    /// <summary>
    /// Arguments go across in the order channel, gain, value, with no managed range check, so any
    /// int channel and any double gain reach the control exactly as passed.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(51)]
    public virtual extern void PutSingleValue(int uiChannel, double dGain, int lValue);

    /// <summary>
    /// The int result is returned as the control produced it; no scaling or conversion happens on
    /// this side.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(52)]
    public virtual extern int GetSingleValue(int uiChannel, double dGain);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(53)]
    public virtual extern int CTReadEvents();

    /// <summary>
    /// The count duration is passed through as a double, and the call itself returns nothing.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(54)]
    public virtual extern void MeasureFrequency(double dCountDuration);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(55)]
    public virtual extern void EnumBoards();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(56)]
    public virtual extern void EnumSS();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(57)]
    public virtual extern void EnumSSCaps(short uiCap);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(58)]
    public virtual extern void ClearError();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(59)]
    public virtual extern void DTConnectBurst(int TransferSize, int TransferCount);

    /// <summary>
    /// These three queries all take a short selector but return different widths (short, int,
    /// double), so the caller must use the method whose return type fits the capability being read.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(60)]
    public virtual extern short GetDevCaps(short olDc);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(61)]
    public virtual extern int GetSSCaps(short OlSSc);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(62)]
    public virtual extern double GetSSCapsEx(short OlSSc);

    /// <summary>
    /// The getter and setter share DispId 64 and SpecialName, which makes them one indexed
    /// property; for example, set_GainList(2, 10.0) sends index 2 and the value 10.0 to the same
    /// member that get_GainList(2) reads.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(64)]
    public virtual extern double get_GainList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(64)]
    public virtual extern void set_GainList(short index, double p1);

    /// <summary>
    /// This is the same indexed-property pairing as GainList, here under DispId 65.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(65)]
    public virtual extern double get_FilterList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(65)]
    public virtual extern void set_FilterList(short index, double p1);

    /// <summary>
    /// Only a getter is declared for this and the following Values lists, so they can be read but
    /// not assigned through this class.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(66)]
    public virtual extern short get_ResolutionValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(67)]
    public virtual extern double get_MinRangeValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(68)]
    public virtual extern double get_MaxRangeValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(69)]
    public virtual extern double get_GainValues(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(70)]
    public virtual extern double get_FilterValues(short index);

    /// <summary>
    /// This indexed list carries a bool per index, in a get/put pair under DispId 71.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(71)]
    public virtual extern bool get_InhibitList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(71)]
    public virtual extern void set_InhibitList(short index, bool p1);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(72)]
    public virtual extern int get_DIOList(short index);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(72)]
    public virtual extern void set_DIOList(short index, int p1);

    /// <summary>
    /// The returned BSTR is converted by the marshaler into a managed string, and the native copy
    /// is released.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(73)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string get_SubSystemList(short index);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(74)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string get_BoardList(short index);

    /// <summary>
    /// The argument is a queue selector, not a list index, and the result comes back as a short.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(75)]
    public virtual extern short get_QueueSize(short uiQueue);

    /// <summary>
    /// PowerOn and PowerOff take no arguments and return nothing.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(76)]
    public virtual extern void PowerOn();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(77)]
    public virtual extern void PowerOff();

    /// <summary>
    /// The id -552 lies in the negative range OLE reserves for standard members, apart from the 43
    /// to 77 run used by the rest of the class, so it must keep this exact value.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    [DispId(-552)]
    public virtual extern void AboutBox();
  }
}
