/*
 * Declares the delegate types that .NET handlers use for the plot control's events, together with
 * the dispatch interface the control calls when those events occur. The sink helper implements
 * that interface and hands each call to the matching delegate, whose parameters line up with it
 * one to one. The dispatch IDs -600 to -607 are the standard OLE stock IDs for click,
 * double-click, key and mouse events, so the control's calls are matched to these methods by those
 * numbers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;



namespace DTPlot32Lib
{
	/// <summary>
	/// _DDTPlot32 Event handler delegates
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_MouseUpEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
	/// <summary>
	/// X and Y carry the same stdole pixel-position aliases as the event interface, so the mouse
	/// handlers receive the coordinates exactly as the control sends them.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_MouseMoveEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_MouseDownEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
	/// <summary>
	/// KeyCode is passed by reference, so a value the handler assigns is returned to the control
	/// through the sink helper.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_KeyUpEventHandler(ref short KeyCode, short Shift);
	/// <summary>
	/// KeyAscii is passed by reference in the same way as KeyCode, so a handler may replace the
	/// character before the control uses it.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_KeyPressEventHandler(ref short KeyAscii);
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_KeyDownEventHandler(ref short KeyCode, short Shift);
	/// <summary>
	/// Double-click and click carry no arguments, so handlers learn nothing about position or
	/// buttons from these two events.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_DblClickEventHandler();
	[ComVisible(false)]
	public delegate void _DDTPlot32Events_ClickEventHandler();

	/// <summary>
	/// _DDTPlot32 Event interface
	/// </summary>
	[ComImport]
	[Guid("81820E42-3A07-11CF-B697-0020AFEB10A0")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DDTPlot32Events
	{
		//
		// Event interface for MouseUp
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-607)]
		void MouseUp
		(
			[In] short Button,
			[In] short Shift,
			[In, ComAliasName("stdole.OLE_XPOS_PIXELS")] int X,
			[In, ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y
		);
		//
		// Event interface for MouseMove
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-606)]
		void MouseMove
		(
			[In] short Button,
			[In] short Shift,
			[In, ComAliasName("stdole.OLE_XPOS_PIXELS")] int X,
			[In, ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y
		);
		//
		// Event interface for MouseDown
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-605)]
		void MouseDown
		(
			[In] short Button,
			[In] short Shift,
			[In, ComAliasName("stdole.OLE_XPOS_PIXELS")] int X,
			[In, ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y
		);
		//
		// Event interface for KeyUp
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-604)]
		void KeyUp
		(
			[In, Out] ref short KeyCode,
			[In] short Shift
		);
		//
		// Event interface for KeyPress
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-603)]
		void KeyPress
		(
			[In, Out] ref short KeyAscii
		);
		//
		// Event interface for KeyDown
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-602)]
		void KeyDown
		(
			[In, Out] ref short KeyCode,
			[In] short Shift
		);
		//
		// Event interface for DblClick
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-601)]
		void DblClick();
		//
		// Event interface for Click
		// 
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-600)]
		void Click();
	}
}
