/*
 * Edge simulation. InitAreteSimulation takes a tool, an edge, start and end directions and a step
 * PasSimul. AreteSimulationStep hands back a current point, a current direction and ParamFin
 * through out parameters. UpdatePasAreteSimulation changes the step, and RemovePline takes a tool
 * and a polyline.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIBrutEM
	{
		[DispId(2)]
		void InitAreteSimulation([MarshalAs(UnmanagedType.Interface)] ELVENOOutilEM OutilSimul, [MarshalAs(UnmanagedType.Interface)] ELVENOArrete AreteSimul, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur VDirDepart, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur VDirFin, double PasSimul);

		[DispId(3)]
		void AreteSimulationStep([MarshalAs(UnmanagedType.Interface)] out ELVENOPoint CurrentPoint, [MarshalAs(UnmanagedType.Interface)] out ELVENOVecteur CurrentDirection, out double ParamFin);

		[DispId(5)]
		void UpdatePasAreteSimulation(double PasSimulation);

		[DispId(6)]
		void RemovePline([MarshalAs(UnmanagedType.Interface)] ELVENOOutilEM OutilSimul, [MarshalAs(UnmanagedType.Interface)] EFIPLine PlineSimul);
	}
}
