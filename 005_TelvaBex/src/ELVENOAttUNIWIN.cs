/*
 * Names ELVENOAttUNIWINClass as the coclass behind IEFIAttUNIWIN and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOAttUNIWINClass))]
	public interface ELVENOAttUNIWIN : IEFIAttUNIWIN
	{
	}
}
