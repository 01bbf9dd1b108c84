/*
 * Names ELVENOBezierR2Class as the coclass behind IEFIBezierR2 and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOBezierR2Class))]
	public interface ELVENOBezierR2 : IEFIBezierR2
	{
	}
}
