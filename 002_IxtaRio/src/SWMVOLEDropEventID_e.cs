/*
 * Numbers drop events from zero and, unlike SWMVDBDropEventID_e, ends at DROP.
 */
namespace IxtaRio
{
	public enum SWMVOLEDropEventID_e
	{
		SWMVOLEDropEvent_UNKNOWN = 0,
		SWMVOLEDropEvent_DRAGENTER,
		SWMVOLEDropEvent_DRAGOVER,
		SWMVOLEDropEvent_DRAGLEAVE,
		SWMVOLEDropEvent_DROP
	}
}
