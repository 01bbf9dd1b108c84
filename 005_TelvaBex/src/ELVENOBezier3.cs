/*
 * Names ELVENOBezier3Class as the coclass behind IEFIBezier3 and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOBezier3Class))]
	public interface ELVENOBezier3 : IEFIBezier3
	{
	}
}
