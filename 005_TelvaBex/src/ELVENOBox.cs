/*
 * Names ELVENOBoxClass as the coclass behind IEFIBox and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOBoxClass))]
	public interface ELVENOBox : IEFIBox
	{
	}
}
