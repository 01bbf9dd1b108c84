namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	public interface ELVENOMesh : IEFIMesh
	{
	}
}
