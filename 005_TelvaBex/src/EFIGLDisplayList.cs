/*
 * Lets `new EFIGLDisplayList()` create an EFIGLDisplayListClass, which is used through
 * IEFIGLDisplayList.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("91BBFBD4-E8F8-46AB-9666-92F67A4D271C")]
	[CoClass(typeof(EFIGLDisplayListClass))]
	public interface EFIGLDisplayList : IEFIGLDisplayList
	{
	}
}
