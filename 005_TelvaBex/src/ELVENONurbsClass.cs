/*
 * Declares a .NET wrapper over a registered COM class. Constructing it activates the COM object
 * whose class ID is the Guid below, and each extern method is forwarded by the runtime, through
 * the listed interfaces, to that object. Returned objects arrive as COM interface pointers wrapped
 * for managed use.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace TelvaBex
{
	[Guid("3F2AE9C8-6A70-44B4-8656-ED4AD2B4463F")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport()]
	public class ELVENONurbsClass : IEFINurbs, ELVENONurbs
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern bool InitNurbs([MarshalAs(UnmanagedType.Struct)]object V, bool Nurbs2D);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern bool InitNurbstdtf([MarshalAs(UnmanagedType.Struct)]object V, bool Nurbs2D, double td, double tf);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getSegmentApproximation(double Erreur, double lmin);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getArcApproximation(double Erreur, double lmin);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getEnveloppe();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getPolygone();
	}
}
