/*
 * NURBS curve set from a variant by InitNurbs, or by InitNurbstdtf, which also takes td and tf;
 * both take a Nurbs2D flag and return a bool. Four getters return polylines: segment and arc
 * approximations built from Erreur and lmin, an envelope and a polygon.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFINurbs
	{
		[DispId(1)]
		bool InitNurbs([MarshalAs(UnmanagedType.Struct)] object V, bool Nurbs2D);

		[DispId(2)]
		bool InitNurbstdtf([MarshalAs(UnmanagedType.Struct)] object V, bool Nurbs2D, double td, double tf);

		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getSegmentApproximation(double Erreur, double lmin);

		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getArcApproximation(double Erreur, double lmin);

		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getEnveloppe();

		[DispId(6)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getPolygone();
	}
}
