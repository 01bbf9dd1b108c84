namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	public interface IEFIMesh
	{
		/// <summary>
		/// The bounding box of the facets, as a new box.
		/// </summary>
		ELVENOBox box
		{
			[return: MarshalAs(UnmanagedType.Interface)]
			get;
		}

		bool UseGLAcceleration
		{
			get;
			set;
		}

		/// <summary>
		/// Fills the closed planar outline with facets.
		/// </summary>
		void FillPLine2D([MarshalAs(UnmanagedType.Interface)] EFIPLine PLine);

		void CreateRevolved([MarshalAs(UnmanagedType.Interface)] EFIPLine Profil, double Erreur, double AngleDepart, double AngleFin, bool Flag, int Mode);

		/// <summary>
		/// Profils is a collection of closed outlines, extruded together with their caps.
		/// </summary>
		void CreateExtruded([MarshalAs(UnmanagedType.Struct)] object Profils, double Hauteur, double Erreur, int Mode);

		/// <summary>
		/// XForm holds 16 values: rotation 0-8, translation 9-11, scale 12.
		/// </summary>
		void Transform([MarshalAs(UnmanagedType.Struct)] object XForm);

		void FastAddMesh([MarshalAs(UnmanagedType.Interface)] ELVENOMesh Mesh);

		/// <summary>
		/// V receives a Double array: stride, vertex count, vertices, facet count, facets.
		/// </summary>
		bool WritetoVARIANT([MarshalAs(UnmanagedType.Struct)] ref object V);

		bool ReadfromVARIANT([MarshalAs(UnmanagedType.Struct)] object V);
	}
}
