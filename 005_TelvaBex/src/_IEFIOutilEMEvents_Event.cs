namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// The class declares no events, so this source interface has no members.
	/// </summary>
	[ComVisible(false)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public interface _IEFIOutilEMEvents_Event
	{
	}
}
