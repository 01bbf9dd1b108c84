/*
 * Box bounded by a minimum and a maximum on each of x, y and z. Create sets the six bounds, Add
 * and AddPoint take in another box or a point, and IsIn tests a point. Intersect and Intersection
 * compare two boxes, and Transform, TransformInverse and ToVariant work through variants.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIBox
	{
		[DispId(1)]
		void Create(double xmin, double xmax, double ymin, double ymax, double zmin, double zmax);

		/// <summary>
		/// The DispIds of the nine read-only sizes are not known; they take the free slots after
		/// Create and after Add, in the order Create takes its bounds.
		/// </summary>
		double xmin
		{
			get;
		}

		double xmax
		{
			get;
		}

		double ymin
		{
			get;
		}

		double ymax
		{
			get;
		}

		double zmin
		{
			get;
		}

		double zmax
		{
			get;
		}

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOBox Copie();

		[DispId(9)]
		void Add([MarshalAs(UnmanagedType.Interface)] ELVENOBox box);

		/// <summary>
		/// Largeur, Hauteur and Profondeur are read-only and, like the six bounds, carry no DispId.
		/// </summary>
		double Largeur
		{
			get;
		}

		double Hauteur
		{
			get;
		}

		double Profondeur
		{
			get;
		}

		[DispId(13)]
		bool IsIn([MarshalAs(UnmanagedType.Interface)] ELVENOPoint P);

		[DispId(14)]
		void Transform([MarshalAs(UnmanagedType.Struct)] object XForm);

		[DispId(15)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object ToVariant();

		/// <summary>
		/// Intersect returns a bool and Intersection an ELVENOBox, both for the same other box and
		/// Strict flag.
		/// </summary>
		[DispId(16)]
		bool Intersect([MarshalAs(UnmanagedType.Interface)] ELVENOBox box, bool Strict);

		[DispId(17)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOBox Intersection([MarshalAs(UnmanagedType.Interface)] ELVENOBox box, bool Strict);

		[DispId(18)]
		void AddPoint([MarshalAs(UnmanagedType.Interface)] ELVENOPoint pt);

		[DispId(19)]
		void InitWithPoint([MarshalAs(UnmanagedType.Interface)] ELVENOPoint pt);

		[DispId(23)]
		void TransformInverse([MarshalAs(UnmanagedType.Struct)] object XForm);
	}
}
