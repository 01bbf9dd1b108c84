/*
 * Gives each drop effect its own bit, so effects can be combined with OR.
 */
namespace IxtaRio
{
	public enum SWMVDBDropEffect_e
	{
		SWMVDBDropEffect_NONE = 0,
		SWMVDBDropEffect_COPY = 1,
		SWMVDBDropEffect_MOVE = 2,
		SWMVDBDropEffect_LINK = 4
	}
}
