/*
 * Numbers drop events from zero in declaration order, so DRAGOVERSWTV gets the value 5.
 */
namespace IxtaRio
{
	public enum SWMVDBDropEventID_e
	{
		SWMVDBDropEvent_UNKNOWN = 0,
		SWMVDBDropEvent_DRAGENTER,
		SWMVDBDropEvent_DRAGOVER,
		SWMVDBDropEvent_DRAGLEAVE,
		SWMVDBDropEvent_DROP,
		SWMVDBDropEvent_DRAGOVERSWTV
	}
}
