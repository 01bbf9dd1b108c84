/*
 * Dual dispatch interface whose Copie, at dispatch id 17, returns an ELVENOAttUNIWIN coclass
 * interface.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIAttUNIWIN
	{
		[DispId(17)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOAttUNIWIN Copie();
	}
}
