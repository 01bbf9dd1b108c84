/*
 * Lets `new ELVENOIntersectionPoint()` create an ELVENOIntersectionPointClass, which is used
 * through IEFIIntersectionPoint, and adds nothing.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("D824AE34-BA9B-4DF0-81E4-AF34D715E90D")]
	[CoClass(typeof(ELVENOIntersectionPointClass))]
	public interface ELVENOIntersectionPoint : IEFIIntersectionPoint
	{
	}
}
