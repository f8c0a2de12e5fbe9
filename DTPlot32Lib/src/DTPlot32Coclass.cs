/*
 * The coclass interface DTPlot32 that DTPlot32Class implements, joining the dispatch interface
 * with the event interface, and _DDTPlot32Events_Event, the add/remove pair of each event of
 * _DDTPlot32Events in the form _DDTPlot32Events_EventProvider implements them.
 */
using System;
using System.Runtime.InteropServices;

namespace DTPlot32Lib
{
	/// <summary>
	/// CoClass lets C# code write new DTPlot32() and receive a DTPlot32Class instance. ComImport
	/// marks the interface as defined by the COM type. It declares no members of its own and only
	/// joins the property interface with the event add/remove interface.
	/// </summary>
	[ComImport]
	[Guid("81820E41-3A07-11CF-B697-0020AFEB10A0")]
	[CoClass(typeof(DTPlot32Class))]
	public interface DTPlot32 : _DDTPlot32, _DDTPlot32Events_Event
	{
	}

	/// <summary>
	/// ComEventInterface ties these methods to the _DDTPlot32Events source interface and to the
	/// provider type that connects handlers to the control's events. ComVisible(false) keeps this
	/// managed-only interface out of anything exported to COM.
	/// </summary>
	[ComVisible(false)]
	[ComEventInterface(typeof(_DDTPlot32Events), typeof(_DDTPlot32Events_EventProvider))]
	public interface _DDTPlot32Events_Event
	{
		/// <summary>
		/// Each event has one add_/remove_ pair, eight pairs in all, in the same order as the class
		/// implementing them.
		/// </summary>
		void add_MouseUp(_DDTPlot32Events_MouseUpEventHandler handler);
		void remove_MouseUp(_DDTPlot32Events_MouseUpEventHandler handler);
		void add_MouseMove(_DDTPlot32Events_MouseMoveEventHandler handler);
		void remove_MouseMove(_DDTPlot32Events_MouseMoveEventHandler handler);
		void add_MouseDown(_DDTPlot32Events_MouseDownEventHandler handler);
		void remove_MouseDown(_DDTPlot32Events_MouseDownEventHandler handler);
		void add_KeyUp(_DDTPlot32Events_KeyUpEventHandler handler);
		void remove_KeyUp(_DDTPlot32Events_KeyUpEventHandler handler);
		void add_KeyPress(_DDTPlot32Events_KeyPressEventHandler handler);
		void remove_KeyPress(_DDTPlot32Events_KeyPressEventHandler handler);
		void add_KeyDown(_DDTPlot32Events_KeyDownEventHandler handler);
		void remove_KeyDown(_DDTPlot32Events_KeyDownEventHandler handler);
		void add_DblClick(_DDTPlot32Events_DblClickEventHandler handler);
		void remove_DblClick(_DDTPlot32Events_DblClickEventHandler handler);
		void add_Click(_DDTPlot32Events_ClickEventHandler handler);
		void remove_Click(_DDTPlot32Events_ClickEventHandler handler);
	}
}
