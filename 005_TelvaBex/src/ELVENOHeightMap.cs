/*
 * Lets `new ELVENOHeightMap()` create an ELVENOHeightMapClass, which is used through
 * IEFIHeightMap.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("7D13C3AD-952A-4B47-83EA-60809E738931")]
	[CoClass(typeof(ELVENOHeightMapClass))]
	public interface ELVENOHeightMap : IEFIHeightMap
	{
	}
}
