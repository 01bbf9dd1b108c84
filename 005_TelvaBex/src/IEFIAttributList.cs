namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// The members carry no DispId and are reached through the vtable, in this order.
	/// </summary>
	public interface IEFIAttributList
	{
		void Set([MarshalAs(UnmanagedType.Interface)] IEFIAttribut Attribut);

		[return: MarshalAs(UnmanagedType.Interface)]
		IEFIAttribut Get(int ID);

		void Remove(int ID);

		void CopieVers([MarshalAs(UnmanagedType.Interface)] IEFIAttributList AttlDest);
	}
}
