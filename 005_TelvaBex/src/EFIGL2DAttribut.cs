/*
 * Names EFIGL2DAttributClass as the coclass behind IEFIGL2DAttribut and adds no members.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(EFIGL2DAttributClass))]
	public interface EFIGL2DAttribut : IEFIGL2DAttribut
	{
	}
}
