// Stand-in for the maker's geometry tools GARLERIX.MGEOMNetTools: the XForm inverse and a kernel box, with only
// the members that GARLERIX.AllaVo calls.
using GARLERIX.Eagle;
using TelvaBex;

namespace GARLERIX.MGEOMNetTools
{
    public static class MGEOMGlobals
    {
        /// <summary>
        /// The XForm that undoes XForm (16 values: matrix row by row in 0-8, translation 9-11, scale 12). The scale
        /// stays, and the inverse matrix is divided by its square: the inverse of a view's transform still gives the
        /// view's scale, which the view-scaled components read.
        /// </summary>
        public static double[] InverseXForm(double[] XForm)
        {
            var inverse = (double[])XForm.Clone();
            double[] m = Matrix3.Inverse(XForm).m;
            for (int i = 0; i < 9; i++) inverse[i] = m[i] / (XForm[12] * XForm[12]);
            var t = new Vect(XForm[9], XForm[10], XForm[11]);
            t.TransformFromXForm(inverse, false);
            inverse[9] = -t.x;
            inverse[10] = -t.y;
            inverse[11] = -t.z;
            return inverse;
        }
    }

    public class Box
    {
        public Box(double xmin, double xmax, double ymin, double ymax, double zmin, double zmax)
        {
            ELVENOBox = new ELVENOBoxManaged();
            ELVENOBox.Create(xmin, xmax, ymin, ymax, zmin, zmax);
        }

        /// <summary>The box as a kernel box.</summary>
        public ELVENOBox ELVENOBox { get; }
    }
}
