/*
 * Dual dispatch interface for a keyed store: Set puts a Value and its ValueType code under a
 * string Key, and Get reads them back. Delete drops a key, GetAll hands back keys, types and
 * values as three variants, and GetType returns one key's type code, at dispatch ids 0 to 4.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIAttExtension
	{
		[DispId(0)]
		bool Get([In, MarshalAs(UnmanagedType.BStr)] string Key, out int ValueType, [MarshalAs(UnmanagedType.Struct)] out object Value);

		[DispId(1)]
		bool Set([In, MarshalAs(UnmanagedType.BStr)] string Key, [In] int ValueType, [In, MarshalAs(UnmanagedType.Struct)] object Value);

		[DispId(2)]
		void Delete([In, MarshalAs(UnmanagedType.BStr)] string Key);

		[DispId(3)]
		void GetAll([MarshalAs(UnmanagedType.Struct)] out object Keys, [MarshalAs(UnmanagedType.Struct)] out object Types, [MarshalAs(UnmanagedType.Struct)] out object Values);

		[DispId(4)]
		int GetType([In, MarshalAs(UnmanagedType.BStr)] string Key);
	}
}
