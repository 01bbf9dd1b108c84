/*
 * Names EFIBVHPLineQueryClass as the coclass behind IEFIBVHPLineQuery and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(EFIBVHPLineQueryClass))]
	public interface EFIBVHPLineQuery : IEFIBVHPLineQuery
	{
	}
}
