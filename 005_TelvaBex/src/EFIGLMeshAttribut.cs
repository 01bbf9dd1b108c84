/*
 * Lets `new EFIGLMeshAttribut()` create an EFIGLMeshAttributManaged, which is used through
 * IEFIGLMeshAttribut.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("33E97CF1-10D1-446D-9D37-25634D0A0483")]
	[CoClass(typeof(EFIGLMeshAttributManaged))]
	public interface EFIGLMeshAttribut : IEFIGLMeshAttribut
	{
	}
}
