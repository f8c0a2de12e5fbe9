/*
 * The rest of _DDTPlot32: the plot settings, the single-point input and the indexed channel Palette
 * that AxDTPlot32 forwards to, numbered from 1 below the marker data (41, 42). Colors are
 * OLE_COLOR values; Buffer is the handle of a data buffer to plot.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace DTPlot32Lib
{
	public partial interface _DDTPlot32
	{
		/// <summary>
		/// Each accessor is marked InternalCall and has no managed body, so the runtime carries
		/// every get and set to the COM object, which tells members apart by DispId. Numbers 1 to
		/// 28 go to the plain properties in the order declared here, and 29 goes to the indexed
		/// Palette. AxDTPlot32 repeats the same numbers on its own wrappers.
		/// </summary>
		[DispId(1)]
		int Buffer { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// CtlBackColor, CtlForeColor and GridColor are bare uint values. ComAliasName only records
		/// the OLE_COLOR alias for type-library tools and converts nothing, so AxDTPlot32 turns
		/// each value into a Color with GetColorFromOleColor and back with GetOleColorFromColor.
		/// </summary>
		[DispId(2)]
		[ComAliasName("stdole.OLE_COLOR")] uint CtlBackColor { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(3)]
		[ComAliasName("stdole.OLE_COLOR")] uint CtlForeColor { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(4)]
		[ComAliasName("stdole.OLE_COLOR")] uint GridColor { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// Because the type is an enum, any number of its underlying type crosses unchanged,
		/// including one that matches none of the named members. No range check happens on this
		/// side.
		/// </summary>
		[DispId(5)]
		enumDataType DataType { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// GridStyle and LineStyle use the same enum, so one enumLineStyle value is valid for
		/// either property.
		/// </summary>
		[DispId(6)]
		enumLineStyle GridStyle { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(7)]
		enumLineStyle LineStyle { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// LineWidth and NumChannels are 16-bit. A caller holding an int must narrow it first, and
		/// anything outside -32768 to 32767 cannot be passed.
		/// </summary>
		[DispId(8)]
		short LineWidth { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(9)]
		short NumChannels { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// StripChartSize is a 32-bit int, like Buffer, unlike the short counts around it.
		/// </summary>
		[DispId(10)]
		int StripChartSize { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// DispIds 11 to 18 are the bool switches. Each is read and written independently, with no
		/// coupling between them on this side.
		/// </summary>
		[DispId(11)]
		bool ForceRepaint { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(12)]
		bool GridAutoScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(13)]
		bool StripChartMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(14)]
		bool UpdateMode { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(15)]
		bool xAutoScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(16)]
		bool yAutoScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(17)]
		bool GridXOn { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(18)]
		bool GridYOn { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// DispIds 19 to 28 are single-precision floats, so values such as axis limits and grid
		/// spacings keep about seven significant digits across the call.
		/// </summary>
		[DispId(19)]
		float xLength { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(20)]
		float xScale { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(21)]
		float xStart { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(22)]
		float yMax { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(23)]
		float yMin { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(24)]
		float GridXSpacing { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(25)]
		float GridXStart { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(26)]
		float GridYSpacing { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		[DispId(27)]
		float GridYStart { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// SinglePoint has the same float type as the axis values and the same plain get and set as
		/// every property above.
		/// </summary>
		[DispId(28)]
		float SinglePoint { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] set; }

		/// <summary>
		/// C# can declare no named property that takes an index, so Palette (DispId 29) appears as
		/// this getter and set_Palette, both marked SpecialName. Callers write get_Palette(1)
		/// rather than Palette[1]. The index is a short, and the result is a raw OLE_COLOR.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(29)]
		[return: ComAliasName("stdole.OLE_COLOR")]
		uint get_Palette(short index);

		/// <summary>
		/// Sharing DispId 29 with get_Palette is what makes the control treat these two methods as
		/// one indexed property. The index comes first and the new OLE_COLOR value second.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(29)]
		void set_Palette(short index, [ComAliasName("stdole.OLE_COLOR")] uint p1);
	}
}
