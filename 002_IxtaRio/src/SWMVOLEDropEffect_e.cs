/*
 * Gives each drop effect its own bit, with the same values as SWMVDBDropEffect_e.
 */
namespace IxtaRio
{
	public enum SWMVOLEDropEffect_e
	{
		SWMVOLEDropEffect_NONE = 0,
		SWMVOLEDropEffect_COPY = 1,
		SWMVOLEDropEffect_MOVE = 2,
		SWMVOLEDropEffect_LINK = 4
	}
}
