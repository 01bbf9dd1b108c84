/*
 * Names ELVENONurbsClass as the coclass behind IEFINurbs and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENONurbsClass))]
	public interface ELVENONurbs : IEFINurbs
	{
	}
}
