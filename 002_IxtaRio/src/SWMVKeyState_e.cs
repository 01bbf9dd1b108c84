/*
 * Gives keys and mouse buttons their own bits, so a combined state can be tested by masking.
 */
namespace IxtaRio
{
	public enum SWMVKeyState_e
	{
		SWMVKeyState_NONE = 0,
		SWMVKeyState_LBUTTON = 1,
		SWMVKeyState_RBUTTON = 2,
		SWMVKeyState_SHIFT = 4,
		SWMVKeyState_CONTROL = 8,
		SWMVKeyState_MBUTTON = 0x10
	}
}
