/*
 * Declares a dual COM interface: one method takes an IDispatch object and returns a bool, and
 * three take an edge and return a polyline or a mesh, one of them also taking two vectors.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// These flags let clients call the members through the vtable or through IDispatch by the
	/// DispIds below.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIOutilEM
	{
		[DispId(1)]
		bool InitOutil([MarshalAs(UnmanagedType.IDispatch)] object ELVENOOutil);

		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine TraceTournage([MarshalAs(UnmanagedType.Interface)] ELVENOArrete ArrDeplacement);

		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOMesh VolumeDeplaceFraisage([MarshalAs(UnmanagedType.Interface)] ELVENOArrete ArrDeplacement, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur VD, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur VF);

		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOMesh VolumeDeplaceTournage([MarshalAs(UnmanagedType.Interface)] ELVENOArrete ArrDeplacement);
	}
}
