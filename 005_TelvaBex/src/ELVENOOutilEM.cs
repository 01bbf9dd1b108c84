/*
 * Joins IEFIOutilEM with its event source, with ELVENOOutilEMClass as the coclass.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOOutilEMClass))]
	public interface ELVENOOutilEM : IEFIOutilEM, _IEFIOutilEMEvents_Event
	{
	}
}
