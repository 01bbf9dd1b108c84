/*
 * Names ELVENOAttSimulationEMClass as the coclass behind IEFIAttSimulationEM and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOAttSimulationEMClass))]
	public interface ELVENOAttSimulationEM : IEFIAttSimulationEM
	{
	}
}
