/*
 * Names ELVENOAttGLSelectionClass as the coclass behind IEFIAttGLSelection and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOAttGLSelectionClass))]
	public interface ELVENOAttGLSelection : IEFIAttGLSelection
	{
	}
}
