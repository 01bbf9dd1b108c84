/*
 * Joins IEFIBrutEM with its event source, with ELVENOBrutEMClass as the coclass.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOBrutEMClass))]
	public interface ELVENOBrutEM : IEFIBrutEM, _IEFIBrutEMEvents_Event
	{
	}
}
