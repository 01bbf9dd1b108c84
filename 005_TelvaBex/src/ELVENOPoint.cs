/*
 * Declares no members; other interfaces here take and return it as a point.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	public interface ELVENOPoint
	{
	}
}
