/*
 * Drawing attribute with a colour set from doubles or from integers, a stipple factor and pattern,
 * Enable and Disable, and Egale, which compares it with another attribute.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIGL2DAttribut
	{
		[DispId(1)]
		void setColor(double R, double g, double b, double alpha);

		[DispId(3)]
		void setStipple(int factor, int pattern);

		[DispId(4)]
		void Enable();

		[DispId(5)]
		void Disable();

		[DispId(7)]
		short Egale([MarshalAs(UnmanagedType.Interface)] EFIGL2DAttribut Att);

		/// <summary>
		/// R, g, b and alpha are ref, so callers must assign them before the call.
		/// </summary>
		[DispId(9)]
		void getColor(ref double R, ref double g, ref double b, ref double alpha);

		[DispId(11)]
		void getStipple(ref int factor, ref int pattern);

		[DispId(13)]
		void setColor255(int R, int g, int b, int A);
	}
}
