/*
 * Dual dispatch interface with Enable and Disable, fixed at dispatch ids 4 and 5.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIAttGLSelection
	{
		[DispId(4)]
		void Enable();

		[DispId(5)]
		void Disable();
	}
}
