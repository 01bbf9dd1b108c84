namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Implemented by the objects a view draws; the program's own view adapter implements it too.
	/// </summary>
	public interface IGLDraw
	{
		void Draw(int mode);

		void Draw2D(int mode);

		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENORect getRect();

		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOBox getBox();

		void DistanceDroiteDraw3D([MarshalAs(UnmanagedType.Struct)] object Droite, ref double DistanceProjetee, ref double Elevation);
	}
}
