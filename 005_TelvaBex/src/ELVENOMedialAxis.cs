/*
 * Lets `new ELVENOMedialAxis()` create an ELVENOMedialAxisClass, which is used through
 * IEFIMedialAxis.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[ComImport]
	[Guid("817CF084-F75C-4455-9784-2F396B617C55")]
	[CoClass(typeof(ELVENOMedialAxisClass))]
	public interface ELVENOMedialAxis : IEFIMedialAxis
	{
	}
}
