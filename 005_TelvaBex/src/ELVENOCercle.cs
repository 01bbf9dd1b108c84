/*
 * Names ELVENOCercleClass as the coclass behind IEFICercle and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOCercleClass))]
	public interface ELVENOCercle : IEFICercle
	{
	}
}
