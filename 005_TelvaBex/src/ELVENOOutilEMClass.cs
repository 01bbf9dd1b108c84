/*
 * Declares a .NET wrapper over a registered COM class that both takes calls and raises events.
 * Creating it activates the COM object with the Guid below, and the extern methods forward to that
 * object. The events interface lets managed handlers subscribe to the object's source interface.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TelvaBex
{
	[Guid("380412DE-F2D1-4782-8F96-A290EAC180BF")]
	[ComSourceInterfaces("TelvaBex._IEFIOutilEMEvents\x0\x0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport()]
	public class ELVENOOutilEMClass : IEFIOutilEM, ELVENOOutilEM, _IEFIOutilEMEvents_Event
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern bool InitOutil([MarshalAs(UnmanagedType.IDispatch)]object ELVENOOutil);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine TraceTournage([MarshalAs(UnmanagedType.Interface)]ELVENOArrete ArrDeplacement);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOMesh VolumeDeplaceFraisage(
			[MarshalAs(UnmanagedType.Interface)]ELVENOArrete ArrDeplacement, 
			[MarshalAs(UnmanagedType.Interface)]ELVENOVecteur VD, 
			[MarshalAs(UnmanagedType.Interface)]ELVENOVecteur VF);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOMesh VolumeDeplaceTournage([MarshalAs(UnmanagedType.Interface)]ELVENOArrete ArrDeplacement);
	}
}
