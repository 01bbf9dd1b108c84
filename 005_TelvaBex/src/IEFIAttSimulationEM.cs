/*
 * Sets start and end tangents from X, Y and Z components and returns each one as an ELVENOVecteur.
 * The setters are at dispatch ids 6 and 7, and the getters at 8 and 9.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIAttSimulationEM
	{
		[DispId(6)]
		void setTangenteDepart(double X, double Y, double Z);

		[DispId(7)]
		void setTangenteFin(double X, double Y, double Z);

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOVecteur getTangenteDepart();

		[DispId(9)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOVecteur getTangenteFin();
	}
}
