namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(EFIPLineClass))]
	public interface EFIPLine
	{
		/// <summary>
		/// An edge added without its own start begins where the last edge ends.
		/// </summary>
		void AddLast([MarshalAs(UnmanagedType.Interface)] ELVENOArrete Arrete);

		/// <summary>
		/// Angle is in radians, about Axe through the origin.
		/// </summary>
		void Rotate([MarshalAs(UnmanagedType.Interface)] ELVENOVecteur Axe, double Angle, int Mode);

		/// <summary>
		/// Returns a new polyline of straight edges that follows each arc within Erreur.
		/// </summary>
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine SegmenteTout(double Erreur);
	}
}
