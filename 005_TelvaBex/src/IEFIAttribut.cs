/*
 * Attribute whose Copie returns another IEFIAttribut; it carries no DispId or COM attribute.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	public interface IEFIAttribut
	{
		[return: MarshalAs(UnmanagedType.Interface)]
		IEFIAttribut Copie();
	}
}
