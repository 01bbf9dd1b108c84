// Stand-in for the image conversions of the maker's UI toolkit GARLERIX.NetTools. Only the member GARLERIX.AllaVo
// calls is here.
using System.Drawing;

namespace GARLERIX.NetTools
{
    public static class ConvertImage
    {
        /// <summary>
        /// The picture object the 3D view shows. There is no OLE picture here (no COM): the view stand-in takes a copy
        /// of the image, which later drawing on the image does not change.
        /// </summary>
        public static object ConvertToIPictureDisp(Image image) => image.Clone();
    }
}
