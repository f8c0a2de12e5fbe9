/*
 * Declares the managed side of a COM dispatch event interface for a data-acquisition ActiveX
 * control, plus a delegate type for each event with the same parameter list and three two-valued
 * mode enumerations. The interface is a ComImport with an IDispatch-only binding, so the control
 * calls into it through IDispatch::Invoke and each call reaches a method by its DispId. Those
 * numbers, 1 through 18, must match the control's type library; method names and declaration order
 * play no part in dispatch. Parameters marked In, Out are passed by reference, so a handler sees
 * the control's values and any value it assigns is marshalled back. The delegates are not COM
 * visible and are hidden in the type library, so only .NET code uses them.
 */
namespace DTAcq32Lib
{
	using ComTypes = System.Runtime.InteropServices.ComTypes;
	using System;
	using System.Runtime.InteropServices;
	using System.Security.Permissions;
	using System.ComponentModel;


	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_BufferDoneEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_BufferReusedEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_DTConnectDoneEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_DTConnectStoppedEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_DeviceRemovalEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_EnumBoardsEventHandler(
		[MarshalAs(UnmanagedType.BStr)] ref string BoardName, 
		[MarshalAs(UnmanagedType.BStr)] ref string DriverEntry);

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_EnumSSCapsEventHandler(ref short Capability, 
		ref float Param1, ref float Param2);

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_EnumSubsystemsEventHandler(
		[MarshalAs(UnmanagedType.BStr)] ref string Description, 
		ref short SSType, ref short SSElement);

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_IoCompleteEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_MeasureDoneEventHandler(ref float Frequency);

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_OverrunErrorEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_PreTrigBufferDoneEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_QueueDoneEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_QueueStoppedEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_SSEventDoneEventHandler(ref int lStatus);

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_SSEventErrorEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_TriggerErrorEventHandler();

	/// <summary>
	/// Contains Microsoft.NET event handler methods and callback functions that are
	/// called by DTAcq32.ocx.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTAcq32Events_UnderrunErrorEventHandler();

	/// <summary>
	/// Event types raised by DTAcq32.ocx.
	/// </summary>
	[
	ComImport, 
	InterfaceType(ComInterfaceType.InterfaceIsIDispatch), 
	Guid("ECCBA8A7-1F6D-11CF-B697-0020AFEB10A0"), 
	TypeLibType(TypeLibTypeFlags.FDispatchable)
	]
	public interface _DDTAcq32Events
	{
		#region _DDTAcq32Events Methods

		/// <summary>
		/// Dispatch member 1, with no arguments. PreserveSig, which every member here carries,
		/// keeps each declared void signature as written instead of treating the method as one that
		/// returns an HRESULT.
		/// </summary>
		[
		DispId(1), 
		PreserveSig
		]
		void BufferDone();

		/// <summary>
		/// Dispatch member 2 has no arguments, and _DDTAcq32Events_QueueDoneEventHandler takes none
		/// either, so the interface method and its delegate have the same shape.
		/// </summary>
		[
		DispId(2), 
		PreserveSig
		]
		void QueueDone();

		/// <summary>
		/// Dispatch member 3 has no arguments. It is bound by its number alone, so moving this
		/// declaration elsewhere in the interface would not change which call reaches it.
		/// </summary>
		[
		DispId(3), 
		PreserveSig
		]
		void BufferReused();

		/// <summary>
		/// Dispatch member 4 is a parameterless error notification and does not pass an error code.
		/// </summary>
		[
		DispId(4), 
		PreserveSig
		]
		void TriggerError();

		/// <summary>
		/// Dispatch member 5 has no arguments, like the other error events in this interface.
		/// </summary>
		[
		DispId(5), 
		PreserveSig
		]
		void OverrunError();

		/// <summary>
		/// Dispatch member 6 has no arguments, and its delegate
		/// _DDTAcq32Events_UnderrunErrorEventHandler likewise takes none.
		/// </summary>
		[
		DispId(6), 
		PreserveSig
		]
		void UnderrunError();

		/// <summary>
		/// Dispatch member 7 passes a BSTR description and two 16-bit shorts, all by reference.
		/// Because each one is In, Out, whatever a handler assigns to Description, SSType or
		/// SSElement is copied back to the control when the method returns.
		/// </summary>
		[
		DispId(7), 
		PreserveSig
		]
		void EnumSubsystems(
			[
			In, Out, 
			MarshalAs(UnmanagedType.BStr)
			]ref string Description,
			[
			In, 
			Out
			]
			ref short SSType,
			[
			In, 
			Out
			]
			ref short SSElement);


		/// <summary>
		/// Dispatch member 8 passes a short capability code and two 32-bit floats by reference. The
		/// delegate declares the same three parameters in the same order, and they must stay that
		/// way because dispatch arguments are matched by position.
		/// </summary>
		[
		DispId(8), 
		PreserveSig
		]
		void EnumSSCaps(
			[
			In, 
			Out
			]
			ref short Capability,
			[
			In, 
			Out
			]
			ref float Param1,
			[
			In, 
			Out
			]
			ref float Param2);


		/// <summary>
		/// Dispatch member 9 passes two strings, both marshalled as BSTR both here and in
		/// _DDTAcq32Events_EnumBoardsEventHandler. Both are In, Out, so a handler that reassigns
		/// either one changes the value sent back.
		/// </summary>
		[
		DispId(9), 
		PreserveSig
		]
		void EnumBoards(
			[
			In, Out, 
			MarshalAs(UnmanagedType.BStr)
			]
			ref string BoardName,
			[
			In, Out, 
			MarshalAs(UnmanagedType.BStr)
			]
			ref string DriverEntry);


		/// <summary>
		/// Dispatch member 10 has no arguments.
		/// </summary>
		[
		DispId(10), 
		PreserveSig
		]
		void QueueStopped();

		/// <summary>
		/// Dispatch member 11 passes a single by-reference float. It is single precision, so a
		/// value such as 1234567.8 arrives as 1234568, because only about seven significant digits
		/// survive.
		/// </summary>
		[
		DispId(11), 
		PreserveSig
		]
		void MeasureDone(
			[
			In, 
			Out
			]
			ref float Frequency);


		/// <summary>
		/// Dispatch member 12 has no arguments.
		/// </summary>
		[
		DispId(12), 
		PreserveSig
		]
		void DTConnectDone();

		/// <summary>
		/// Dispatch member 13 is the only event here with an integer status: a 32-bit int passed by
		/// reference. A value a handler writes to lStatus is marshalled back to the control.
		/// </summary>
		[
		DispId(13), 
		PreserveSig
		]
		void SSEventDone(
			[
			In, 
			Out
			]
			ref int lStatus);


		/// <summary>
		/// Dispatch member 14 has no arguments. Unlike dispatch member 13, it carries no status
		/// value.
		/// </summary>
		[
		DispId(14), 
		PreserveSig
		]
		void SSEventError();

		/// <summary>
		/// Dispatch member 15 has no arguments.
		/// </summary>
		[
		DispId(15), 
		PreserveSig
		]
		void DTConnectStopped();

		/// <summary>
		/// Dispatch member 16 has no arguments.
		/// </summary>
		[
		DispId(16), 
		PreserveSig
		]
		void PreTrigBufferDone();

		/// <summary>
		/// Dispatch member 17 has no arguments, and its delegate
		/// _DDTAcq32Events_DeviceRemovalEventHandler matches it.
		/// </summary>
		[
		DispId(17), 
		PreserveSig
		]
		void DeviceRemoval();

		/// <summary>
		/// Dispatch member 18 is the highest id declared. An added event has to use the id the
		/// control's type library assigns to it, because placing a method at the end of the
		/// interface does not give it a dispatch number.
		/// </summary>
		[
		DispId(18), 
		PreserveSig
		]
		void IoComplete();

		#endregion
	}

	/// <summary>
	/// <p>Retrigger mode info. </p>
	/// <p>Retrigger mode. Defines how multiple scans in a buffer are
	/// triggered: on each pass through the channel-gain queue,
	/// or based on an internal clock that is slaved to the base clock.
	/// You can choose between these options by using either the RetriggerMode
	/// property or the hardware switches on your board.</p>
	/// </summary>
	public enum enumRetriggerMode
	{
		/// <summary>Retrigger once per queue scan.</summary>
		ScanPerTrigger = 0,
		/// <summary>Retrigger by internal clock.</summary>
		InternalRetrigger = 1
		}

	/// <summary>
	/// <p>Synchronous DIO Usage.</p>
	/// <p>When DIO operations are performed synchronously with the analog input scan
	/// operation, a Digital Input channel list entry is inserted as the next entry
	/// in the channel list after every Analog Input channel. This results in the
	/// digital input value being stored in the buffer with the preceding analog sample
	/// at each channel. The output of Digital Output channels is performed before the
	/// the Analog input channel acquisition is started. Depending upon hardware, this can be
	/// synchronized with external trigger. Normally, this option should be enabled
	/// when SyncSSEvents mode is enabled through this API.</p>
	/// </summary>
	public enum enumSyncDIOUsage
	{
		/// <summary>Disable SyncDIO.</summary>
		Disable = 0,
		/// <summary>Enable SyncDIO.</summary>
		Enable = 1
	}

	/// <summary>
	/// <p>Triggered Scan Usage.</p>
	/// <p>In this mode, the driver configures and starts the Analog Input subsystem
	/// before the scan pacer. The analog input subsystem can be set to be triggered by
	/// the scan pacer, an external trigger, or by OUT1 of the counter subsystem and
	/// subsequently triggers the subsystem providing the scan pacer with a time
	/// reference to sample each channel in the channel scan list. This architecture can
	/// be used to ensure that a block of analog channels are sampled at precisely a
	/// programmed time after an external trigger event or at precisely a programmable
	/// time after the start of a free-running scan pacer. This is similar to the
	/// operation in sample counting mode, but, in this case, the exact delay between
	/// triggering the analog input subsystem and sampling the beginning of the scan
	/// list is controllable by the application. The operation of subsequent scans in
	/// the buffer are regulated by the scan pacer as in normal (burst) operation. The
	/// time of one scan in the buffer is exactly one scan pacer interval. The
	/// application can program an Output Event on OUT1 of counter subsystem at a rate
	/// greater than the Scan Pacer rate or a free-running Scan Pacer rate to control
	/// the scan rate.</p>
	/// </summary>
	public enum enumTriggeredScan
	{
		/// <summary>Disable Triggered Scan Usage.</summary>
		DisableTrigScan		= 0,
		/// <summary>Enable Triggered Scan Usage.</summary>
		EnableTrigScan	= 1
	}
}
