/*
 * Declares the hidden dispatch interface for the plot control's marker values and about box,
 * mirroring DTPlot32Class member for member. Calls go through IDispatch by ID, so each DispId must
 * match the control's.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace DTPlot32Lib
{
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	[Guid("81820E41-3A07-11CF-B697-0020AFEB10A0")]
	public partial interface _DDTPlot32
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(41)]
		float get_MarkerV1Data(short index);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(41)]
		void set_MarkerV1Data(short index, float p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(42)]
		float get_MarkerV2Data(short index);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(42)]
		void set_MarkerV2Data(short index, float p1);

		/// <summary>
		/// -552 is the standard about-box dispatch ID.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-552)]
		void AboutBox();
	}
}
