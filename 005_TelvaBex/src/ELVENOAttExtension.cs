/*
 * Names ELVENOAttExtensionClass as the coclass behind IEFIAttExtension and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOAttExtensionClass))]
	public interface ELVENOAttExtension : IEFIAttExtension
	{
	}
}
