/*
 * Lists mouse, drag and popup event kinds for view objects, numbered by declaration order starting
 * from zero.
 */
namespace IxtaRio
{
	public enum MViewObjectEventID_e
	{
		MVOEvent_UNKNOWN = 0,
		/// <summary>
		/// Values count up by one from UNKNOWN, so inserting a member renumbers every later one.
		/// </summary>
		MVOEvent_LBUTTONDOWN,
		MVOEvent_LBUTTONUP,
		MVOEvent_STARTDRAG,
		MVOEvent_DRAG,
		MVOEvent_KILLDRAG,
		MVOEvent_DROP,
		MVOEvent_RBUTTONDOWN,
		MVOEvent_RBUTTONUP,
		MVOEvent_MOVE,
		MVOEvent_LBUTTONDBLCLK,
		MVOEvent_RBUTTONDBLCLK,
		MVOEvent_MBUTTONDOWN,
		MVOEvent_MBUTTONUP,
		MVOEvent_MBUTTONDBLCLK,
		MVOEvent_MOUSEWHEEL,
		MVOEvent_SHOWPOPUP,
		MVOEvent_POPUPCOMMAND,
		MVOEvent_DRAGKEYDOWN
	}
}
