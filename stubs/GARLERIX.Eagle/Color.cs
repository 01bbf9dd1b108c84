// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: its colours, with only the members that
// GARLERIX.AllaVo calls.
using System.Globalization;

namespace GARLERIX.Eagle
{
    public static class Color
    {
        /// <summary>A colour with alpha, each channel 0 to 255.</summary>
        public struct RGBA
        {
            public RGBA(int a, int r, int g, int b) { A = a; R = r; G = g; B = b; }

            public int A { get; }
            public int R { get; }
            public int G { get; }
            public int B { get; }
        }

        public static class RGB
        {
            public static RGBA FromArgb(int alpha, int red, int green, int blue) => new RGBA(alpha, red, green, blue);

            /// <summary>Opaque grey of the given level, 0 (black) to 1 (white).</summary>
            public static RGBA FromArgb(double grey)
            {
                int level = (int)System.Math.Round(grey * 255);
                return new RGBA(255, level, level, level);
            }

            /// <summary>"AARRGGBB" in hexadecimal.</summary>
            public static RGBA FromHex(string argb)
            {
                long value = long.Parse(argb, NumberStyles.HexNumber);
                return new RGBA((int)(value >> 24) & 255, (int)(value >> 16) & 255, (int)(value >> 8) & 255, (int)value & 255);
            }
        }
    }
}
