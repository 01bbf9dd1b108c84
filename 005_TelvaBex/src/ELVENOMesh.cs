/*
 * Names ELVENOMeshClass as the coclass behind IEFIMesh and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOMeshClass))]
	public interface ELVENOMesh : IEFIMesh
	{
	}
}
