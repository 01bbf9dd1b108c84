// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: the 3D vector, with only the members that
// GARLERIX.AllaVo calls. A value type: copies never share their coordinates.
namespace GARLERIX.Eagle
{
    public struct Vect
    {
        public double x;
        public double y;
        public double z;

        public Vect(double value) { x = value; y = value; z = value; }

        public Vect(double x, double y, double z) { this.x = x; this.y = y; this.z = z; }

        public Vect(Vect v) { x = v.x; y = v.y; z = v.z; }

        public static Vect UnitX => new Vect(1, 0, 0);
        public static Vect UnitY => new Vect(0, 1, 0);
        public static Vect UnitZ => new Vect(0, 0, 1);

        /// <summary>0 is x, 1 is y, 2 is z.</summary>
        public double this[int axis]
        {
            get
            {
                switch (axis)
                {
                    case 0: return x;
                    case 1: return y;
                    case 2: return z;
                    default: throw new System.IndexOutOfRangeException();
                }
            }
        }

        public double[] Values => new[] { x, y, z };

        public double Norm2 => x * x + y * y + z * z;

        public double Norm => System.Math.Sqrt(Norm2);

        /// <summary>Shorter than Math.EPSILON.</summary>
        public bool IsNullTolerance => Norm < Math.EPSILON;

        /// <summary>A unit copy; a null vector stays null.</summary>
        public Vect Normalized
        {
            get
            {
                double n = Norm;
                return n < Math.EPSILON ? this : this / n;
            }
        }

        /// <summary>Makes this vector unit length and returns it.</summary>
        public Vect Normalize()
        {
            this = Normalized;
            return this;
        }

        public double DotProduct(Vect v) => x * v.x + y * v.y + z * v.z;

        public Vect CrossProduct(Vect v) => new Vect(y * v.z - z * v.y, z * v.x - x * v.z, x * v.y - y * v.x);

        public static double DotProduct(Vect a, Vect b) => a.DotProduct(b);

        public static Vect CrossProduct(Vect a, Vect b) => a.CrossProduct(b);

        public double Distance(Vect v) => (this - v).Norm;

        public Vect HadamardProduct(Vect v) => new Vect(x * v.x, y * v.y, z * v.z);

        /// <summary>
        /// XForm holds 16 values: the 3x3 matrix row by row in 0-8, the translation in 9-11 and the scale in 12.
        /// This vector becomes scale * (matrix * vector), plus the translation when withTranslation.
        /// </summary>
        public void TransformFromXForm(double[] XForm, bool withTranslation)
        {
            double s = XForm[12];
            var v = new Vect(
                s * (XForm[0] * x + XForm[1] * y + XForm[2] * z),
                s * (XForm[3] * x + XForm[4] * y + XForm[5] * z),
                s * (XForm[6] * x + XForm[7] * y + XForm[8] * z));
            if (withTranslation)
            {
                v += new Vect(XForm[9], XForm[10], XForm[11]);
            }
            this = v;
        }

        /// <summary>Undoes TransformFromXForm with the same arguments.</summary>
        public void InverseTransformFromXForm(double[] XForm, bool withTranslation)
        {
            var v = this;
            if (withTranslation)
            {
                v -= new Vect(XForm[9], XForm[10], XForm[11]);
            }
            this = Matrix3.Inverse(XForm).Times(v) / XForm[12];
        }

        public static Vect operator +(Vect a, Vect b) => new Vect(a.x + b.x, a.y + b.y, a.z + b.z);

        public static Vect operator -(Vect a, Vect b) => new Vect(a.x - b.x, a.y - b.y, a.z - b.z);

        public static Vect operator *(Vect v, double d) => new Vect(v.x * d, v.y * d, v.z * d);

        public static Vect operator *(double d, Vect v) => v * d;

        public static Vect operator /(Vect v, double d) => new Vect(v.x / d, v.y / d, v.z / d);

        public static bool operator ==(Vect a, Vect b) => a.x == b.x && a.y == b.y && a.z == b.z;

        public static bool operator !=(Vect a, Vect b) => !(a == b);

        /// <summary>The vector (value, value, value).</summary>
        public static explicit operator Vect(double value) => new Vect(value);

        public override bool Equals(object obj) => obj is Vect v && this == v;

        public override int GetHashCode() => x.GetHashCode() ^ (y.GetHashCode() << 1) ^ (z.GetHashCode() << 2);

        public override string ToString() => $"({x}, {y}, {z})";
    }

    /// <summary>The 3x3 matrix of an XForm, row by row.</summary>
    internal sealed class Matrix3
    {
        internal readonly double[] m;

        internal Matrix3(double[] values) { m = values; }

        internal Vect Times(Vect v) => new Vect(
            m[0] * v.x + m[1] * v.y + m[2] * v.z,
            m[3] * v.x + m[4] * v.y + m[5] * v.z,
            m[6] * v.x + m[7] * v.y + m[8] * v.z);

        /// <summary>Inverse of the first nine values of an XForm.</summary>
        internal static Matrix3 Inverse(double[] a)
        {
            double c0 = a[4] * a[8] - a[5] * a[7];
            double c1 = a[5] * a[6] - a[3] * a[8];
            double c2 = a[3] * a[7] - a[4] * a[6];
            double det = a[0] * c0 + a[1] * c1 + a[2] * c2;
            return new Matrix3(new[]
            {
                c0 / det, (a[2] * a[7] - a[1] * a[8]) / det, (a[1] * a[5] - a[2] * a[4]) / det,
                c1 / det, (a[0] * a[8] - a[2] * a[6]) / det, (a[2] * a[3] - a[0] * a[5]) / det,
                c2 / det, (a[1] * a[6] - a[0] * a[7]) / det, (a[0] * a[4] - a[1] * a[3]) / det
            });
        }
    }
}
