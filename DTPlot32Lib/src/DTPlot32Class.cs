/*
 * Declares the creatable, licensed plot control class, whose members are carried out by the COM
 * object rather than in .NET. Each call goes to the control by its dispatch ID, and
 * ComSourceInterfaces ties the class's events to _DDTPlot32Events.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace DTPlot32Lib
{
	[ComImport]
	[ComSourceInterfaces("DTPlot32Lib._DDTPlot32Events")]
	[Guid("81820E40-3A07-11CF-B697-0020AFEB10A0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl)]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class DTPlot32Class : _DDTPlot32, DTPlot32, _DDTPlot32Events_Event
	{
		/// <summary>
		/// The getter and setter share dispatch ID 41 as the get and put sides of one property
		/// indexed by a short.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(41)]
		public virtual extern float get_MarkerV1Data(short index);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(41)]
		public virtual extern void set_MarkerV1Data(short index, float p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(42)]
		public virtual extern float get_MarkerV2Data(short index);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(42)]
		public virtual extern void set_MarkerV2Data(short index, float p1);
	
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(-552)]
		public virtual extern void AboutBox();
	}
}
