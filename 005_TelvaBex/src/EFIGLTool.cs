/*
 * Lets `new EFIGLTool()` create an EFIGLToolManaged, which is used through IEFIGLTool.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("6A2AB394-53F6-43DA-AAB4-D6AAC621C7B9")]
	[CoClass(typeof(EFIGLToolManaged))]
	public interface EFIGLTool : IEFIGLTool
	{
	}
}
