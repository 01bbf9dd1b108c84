/*
 * Names ELVENOAttPersistentExtensionClass as the coclass behind IEFIAttPersistentExtension and
 * adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOAttPersistentExtensionClass))]
	public interface ELVENOAttPersistentExtension : IEFIAttPersistentExtension
	{
	}
}
