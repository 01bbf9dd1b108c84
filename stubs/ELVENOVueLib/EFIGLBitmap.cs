// Stand-in for the class EFIGLBitmap of the 3D view library ELVENOVueLib: a picture placed in the view.
// It keeps what GARLERIX.AllaVo sets on it and draws nothing.
using System.Drawing;

namespace ELVENOVueLib
{
    public class EFIGLBitmap
    {
        /// <summary>The picture to show; a System.Drawing.Image gives its size to largeur and hauteur.</summary>
        public object Picture { get; set; }

        /// <summary>Drawing priority among the view's pictures.</summary>
        public int Priorite { get; set; }

        /// <summary>Width of the picture in pixels, 0 without one.</summary>
        public int largeur
        {
            get { return Picture is Image image ? image.Width : 0; }
        }

        /// <summary>Height of the picture in pixels, 0 without one.</summary>
        public int hauteur
        {
            get { return Picture is Image image ? image.Height : 0; }
        }

        /// <summary>Where the picture is shown; the stand-in shows nothing, so the position is not kept.</summary>
        public void setPosition(double X, double Y, double Z)
        {
        }
    }
}
