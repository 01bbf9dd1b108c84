/*
 * Lets `new ElsaLin()` create an ElsaLinClass, which is used through IElsaLin.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("7C8E46F5-AFA8-4EE5-A986-21B38F8DD5D8")]
	[CoClass(typeof(ElsaLinClass))]
	public interface ElsaLin : IElsaLin
	{
	}
}
