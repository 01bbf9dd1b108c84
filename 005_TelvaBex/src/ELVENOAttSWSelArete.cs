/*
 * Names ELVENOAttSWSelAreteClass as the coclass behind IEFIAttSWSelArete and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOAttSWSelAreteClass))]
	public interface ELVENOAttSWSelArete : IEFIAttSWSelArete
	{
	}
}
