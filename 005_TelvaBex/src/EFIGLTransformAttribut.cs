/*
 * Lets `new EFIGLTransformAttribut()` create an EFIGLTransformAttributClass, which is used through
 * IEFIGLTransformAttribut, and adds nothing.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("08A6919A-4E44-4CC6-AB9A-E2B1003571BB")]
	[CoClass(typeof(EFIGLTransformAttributClass))]
	public interface EFIGLTransformAttribut : IEFIGLTransformAttribut
	{
	}
}
