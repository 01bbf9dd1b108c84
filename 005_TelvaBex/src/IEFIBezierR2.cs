/*
 * Bezier curve set either from a variant by InitBezierR2, from hyperbola data by InitArcHyperbole,
 * or one control point at a time with four values by setPointControle. Like IEFIBezier3, it
 * returns segment and arc approximations from Erreur and lmin, an envelope and a polygon, each as
 * an EFIPLine.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIBezierR2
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
		void InitBezierR2([MarshalAs(UnmanagedType.Struct)] object V);

		[DispId(5)]
		void TestMemory();

		/// <summary>
		/// Takes a summit point with its axis, a point with its tangent, and start and end points,
		/// all as coclass interfaces.
		/// </summary>
		[DispId(6)]
		void InitArcHyperbole([MarshalAs(UnmanagedType.Interface)] ELVENOPoint Sommet, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur Axe, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint Point1, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur Tan1, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint PDepart, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint PFin);

		[DispId(7)]
		void setPointControle(double X, double Y, double Z, double W);

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine getPolygone();
	}
}
