/*
 * The rest of DTPlot32Class: the plot settings, the single-point input and the indexed channel Palette
 * that AxDTPlot32 forwards to, numbered from 1 below the marker data (41, 42). Colors are
 * OLE_COLOR values; Buffer is the handle of a data buffer to plot.
 * The add_/remove_ methods of _DDTPlot32Events_Event are extern too.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace DTPlot32Lib
{
	public partial class DTPlot32Class
	{
		/// <summary>
		/// Buffer and every member below have no body: they are extern with InternalCall, so the
		/// runtime supplies the call and forwards it to the COM object this class wraps. Late-bound
		/// callers reach the same member through IDispatch by the number in DispId. No value is
		/// checked on the managed side; Buffer passes the 32-bit integer through unchanged.
		/// </summary>
		[DispId(1)]
		public virtual extern int Buffer { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// ComAliasName only records that the uint is an OLE_COLOR and does not change how it is
		/// marshalled. The low three bytes hold red, green and blue, so pure red is 0x000000FF and
		/// pure blue 0x00FF0000. A high byte of 0x80 instead selects a system color by index.
		/// ColorTranslator.ToOle and FromOle convert to and from System.Drawing.Color.
		/// </summary>
		[DispId(2)]
		[ComAliasName("stdole.OLE_COLOR")] public virtual extern uint CtlBackColor { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(3)]
		[ComAliasName("stdole.OLE_COLOR")] public virtual extern uint CtlForeColor { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// Same OLE_COLOR layout as the two control colors above, so
		/// ColorTranslator.ToOle(Color.Gray) gives 0x00808080.
		/// </summary>
		[DispId(4)]
		[ComAliasName("stdole.OLE_COLOR")] public virtual extern uint GridColor { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// The enum crosses to COM as its underlying integer. C# lets any integer be cast to an
		/// enum, so a value with no named member is not rejected here.
		/// </summary>
		[DispId(5)]
		public virtual extern enumDataType DataType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// GridStyle and LineStyle share enumLineStyle, so a value read from one can be assigned to
		/// the other unchanged.
		/// </summary>
		[DispId(6)]
		public virtual extern enumLineStyle GridStyle { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(7)]
		public virtual extern enumLineStyle LineStyle { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// LineWidth is a 16-bit short. An int must be cast to it, and in unchecked code values
		/// above 32767 wrap, so (short)40000 becomes -25536 before it reaches the control.
		/// </summary>
		[DispId(8)]
		public virtual extern short LineWidth { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// Also a short, with the same cast and wrap rule as LineWidth. Nothing on this side ties
		/// it to the palette indexes or to the size of the data behind Buffer.
		/// </summary>
		[DispId(9)]
		public virtual extern short NumChannels { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// A full 32-bit int, unlike the short channel count above, so no cast is needed from an
		/// int length.
		/// </summary>
		[DispId(10)]
		public virtual extern int StripChartSize { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// Every bool property is marshalled to COM as a VARIANT_BOOL. There true travels as -1 and
		/// false as 0, and the runtime converts in both directions.
		/// </summary>
		[DispId(11)]
		public virtual extern bool ForceRepaint { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(12)]
		public virtual extern bool GridAutoScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(13)]
		public virtual extern bool StripChartMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(14)]
		public virtual extern bool UpdateMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(15)]
		public virtual extern bool xAutoScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(16)]
		public virtual extern bool yAutoScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(17)]
		public virtual extern bool GridXOn { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(18)]
		public virtual extern bool GridYOn { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// The x and y values are single-precision floats. 0.1f is held as about 0.100000001, so
		/// compare a value read back with a tolerance rather than with ==.
		/// </summary>
		[DispId(19)]
		public virtual extern float xLength { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(20)]
		public virtual extern float xScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(21)]
		public virtual extern float xStart { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// yMax and yMin are separate setters. Nothing in this wrapper requires yMin to be below
		/// yMax, and nothing orders the two assignments.
		/// </summary>
		[DispId(22)]
		public virtual extern float yMax { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(23)]
		public virtual extern float yMin { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(24)]
		public virtual extern float GridXSpacing { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(25)]
		public virtual extern float GridXStart { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(26)]
		public virtual extern float GridYSpacing { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(27)]
		public virtual extern float GridYStart { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// SinglePoint is a float like the axis values, with the same precision limit when a double
		/// is narrowed to it.
		/// </summary>
		[DispId(28)]
		public virtual extern float SinglePoint { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// SpecialName and a DispId shared with set_Palette make this pair the accessors of one
		/// indexed Palette property. C# cannot declare such a property, so C# callers use
		/// get_Palette(i) and set_Palette(i, c) directly. The short index is passed as given, with
		/// no bounds check on this side.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(29)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		public virtual extern uint get_Palette(short index);

		/// <summary>
		/// The index comes first and the color p1 last, matching the COM property-put order where
		/// the assigned value is the final argument.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(29)]
		public virtual extern void set_Palette(short index, [ComAliasName("stdole.OLE_COLOR")] uint p1);

		/// <summary>
		/// Each add_ and remove_ method here implements the matching member of
		/// _DDTPlot32Events_Event. Having no body, it is routed through the event provider named on
		/// that interface's ComEventInterface attribute.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_MouseUp(_DDTPlot32Events_MouseUpEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_MouseUp(_DDTPlot32Events_MouseUpEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_MouseMove(_DDTPlot32Events_MouseMoveEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_MouseMove(_DDTPlot32Events_MouseMoveEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_MouseDown(_DDTPlot32Events_MouseDownEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_MouseDown(_DDTPlot32Events_MouseDownEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_KeyUp(_DDTPlot32Events_KeyUpEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_KeyUp(_DDTPlot32Events_KeyUpEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_KeyPress(_DDTPlot32Events_KeyPressEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_KeyPress(_DDTPlot32Events_KeyPressEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_KeyDown(_DDTPlot32Events_KeyDownEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_KeyDown(_DDTPlot32Events_KeyDownEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_DblClick(_DDTPlot32Events_DblClickEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_DblClick(_DDTPlot32Events_DblClickEventHandler handler);
		/// <summary>
		/// Click is the last of the eight event pairs. Each pair takes its own delegate type, so a
		/// handler for one event cannot be attached to another.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void add_Click(_DDTPlot32Events_ClickEventHandler handler);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern void remove_Click(_DDTPlot32Events_ClickEventHandler handler);
	}
}
