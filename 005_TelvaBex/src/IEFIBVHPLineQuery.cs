/*
 * Create builds a query over a polyline from chordalError and minSegmentLength. ClosestIntersect
 * then casts a ray of the given radius and reports whether it hits, the index of the edge hit, and
 * the coordinates along both the ray and that edge. Clear empties the query.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFIBVHPLineQuery
	{
		[DispId(1)]
		bool Create([MarshalAs(UnmanagedType.Interface)] EFIPLine pline, double chordalError, double minSegmentLength);

		[DispId(2)]
		void Clear();

		[DispId(3)]
		bool ClosestIntersect([MarshalAs(UnmanagedType.Struct)] ref object rayOrigin, [MarshalAs(UnmanagedType.Struct)] ref object rayDirection, double radius, out bool intersects, out int intersectedArreteIdx, out double intersectRayCoordinate, out double intersectArreteCoordinate);
	}
}
