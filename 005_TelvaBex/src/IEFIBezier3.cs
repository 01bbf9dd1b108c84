/*
 * Bezier curve set from a variant by InitBezier. getSegmentApproximation and getArcApproximation
 * return polylines built from Erreur and lmin, getEnveloppe and getPolygone return further
 * polylines, and IsLine returns a bool.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIBezier3
	{
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getEnveloppe();

		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getSegmentApproximation(double Erreur, double lmin);

		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getArcApproximation(double Erreur, double lmin);

		[DispId(4)]
		void InitBezier([MarshalAs(UnmanagedType.Struct)] object V);

		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getPolygone();

		[DispId(6)]
		bool IsLine();
	}
}
