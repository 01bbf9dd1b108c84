/*
 * Dual dispatch interface whose only member, Retourne, sits at dispatch id 4.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIAttSWSelArete
	{
		[DispId(4)]
		void Retourne();
	}
}
