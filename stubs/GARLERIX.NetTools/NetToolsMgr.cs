// Stand-in for the maker's UI toolkit GARLERIX.NetTools: the interface theme, the image size setting and
// the toolkit's named images. Only the members that GARLERIX.AllaVo calls are here.
using System.Drawing;
using System.Text.RegularExpressions;

namespace GARLERIX.NetTools
{
    public static class NetToolsMgr
    {
        /// <summary>Interface theme. The negative values mean "not chosen yet".</summary>
        public enum InterfaceBrightness_e
        {
            Unknown = -3,
            NotSet = -2,
            Undefined = -1,
            White = 0,
            Gray = 1,
            Black = 2,
            Blues = 3,
            Custom = 4
        }

        /// <summary>Image size of the interface; the value is the size in pixels.</summary>
        public enum UIImageSizeToUse_e
        {
            None = 0,
            Is32x32 = 32,
            Is40x40 = 40
        }

        /// <summary>Image size chosen for the interface, in pixels (20, 32 or 40).</summary>
        public static int UIImageSizeToUse { get; set; } = 20;

        public static InterfaceBrightness_e DefaultInterfaceBrightnessTheme { get; set; } = InterfaceBrightness_e.White;

        public static Color GetInterfaceBrightnessThemeBackColor(InterfaceBrightness_e theme)
        {
            switch (theme)
            {
                case InterfaceBrightness_e.Gray: return Color.FromArgb(214, 214, 214);
                case InterfaceBrightness_e.Black: return Color.FromArgb(240, 240, 240);
                case InterfaceBrightness_e.Blues: return Color.FromArgb(218, 227, 243);
                default: return Color.FromArgb(250, 250, 250);
            }
        }

        public static Color GetInterfaceBrightnessThemeForeColor(InterfaceBrightness_e theme)
        {
            switch (theme)
            {
                case InterfaceBrightness_e.Blues: return Color.FromArgb(21, 66, 139);
                default: return Color.FromArgb(69, 69, 69);
            }
        }

        // The toolkit's own pictures that GARLERIX.AllaVo asks for, e.g. swStyleBlueu_PNG_EXPANDER_NORMAL_20_PNG.
        private static readonly Regex ImageName = new Regex(@"^swStyleBlueu_PNG_(COLLAPSE|EXPANDER)_NORMAL_(20|32|40)_PNG$");

        /// <summary>A blank picture of the size in the name for a known image name, Nothing otherwise.</summary>
        public static object GetResourceObject(string name)
        {
            Match match = ImageName.Match(name ?? "");
            if (!match.Success)
                return null;
            int size = int.Parse(match.Groups[2].Value);
            return new Bitmap(size, size);
        }
    }
}
