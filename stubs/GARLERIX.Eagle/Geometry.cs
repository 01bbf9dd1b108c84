// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: ray, plane, axis-aligned box, quaternion, capsule
// and sphere, with only the members that GARLERIX.AllaVo calls.
using System.Collections.Generic;

namespace GARLERIX.Eagle
{
    /// <summary>
    /// origin + t * direction for t from near to far. A new ray starts at its origin (near 0) and has no end.
    /// </summary>
    public class Ray
    {
        public Vect origin;
        public Vect direction;
        public double near = 0;
        public double far = double.MaxValue;

        public Ray() { }

        internal Ray(Ray ray, Vect origin, Vect direction)
        {
            this.origin = origin;
            this.direction = direction;
            near = ray.near;
            far = ray.far;
        }
    }

    public struct Plane
    {
        public Vect origin;
        public Vect normal;

        public Plane(Vect origin, Vect normal) { this.origin = origin; this.normal = normal; }
    }

    /// <summary>Box with faces parallel to the axes. Never changed once built.</summary>
    public class AxisAlignBox
    {
        public AxisAlignBox(double xmin, double ymin, double zmin, double xmax, double ymax, double zmax)
        {
            lowerBound = new Vect(xmin, ymin, zmin);
            upperBound = new Vect(xmax, ymax, zmax);
        }

        /// <summary>A box holding nothing: any point added to it is the whole box.</summary>
        internal static AxisAlignBox Empty => new AxisAlignBox(double.MaxValue, double.MaxValue, double.MaxValue,
                                                               double.MinValue, double.MinValue, double.MinValue);

        internal bool IsEmpty => Xmin > Xmax || Ymin > Ymax || Zmin > Zmax;

        public Vect lowerBound { get; }
        public Vect upperBound { get; }

        public double Xmin => lowerBound.x;
        public double Ymin => lowerBound.y;
        public double Zmin => lowerBound.z;
        public double Xmax => upperBound.x;
        public double Ymax => upperBound.y;
        public double Zmax => upperBound.z;

        public double XLength => Xmax - Xmin;
        public double YLength => Ymax - Ymin;
        public double ZLength => Zmax - Zmin;

        public Vect Center => (lowerBound + upperBound) / 2;

        /// <summary>The smallest box holding this one and the point.</summary>
        public AxisAlignBox Add(Vect point)
        {
            return new AxisAlignBox(Math.Min(Xmin, point.x), Math.Min(Ymin, point.y), Math.Min(Zmin, point.z),
                                    Math.Max(Xmax, point.x), Math.Max(Ymax, point.y), Math.Max(Zmax, point.z));
        }

        internal IEnumerable<Vect> Corners()
        {
            foreach (double cx in new[] { Xmin, Xmax })
                foreach (double cy in new[] { Ymin, Ymax })
                    foreach (double cz in new[] { Zmin, Zmax })
                        yield return new Vect(cx, cy, cz);
        }
    }

    /// <summary>A rotation, as a unit quaternion. Never changed once built.</summary>
    public class Quaternion
    {
        internal readonly double w, x, y, z;

        internal Quaternion(double w, double x, double y, double z)
        {
            double n = System.Math.Sqrt(w * w + x * x + y * y + z * z);
            this.w = w / n; this.x = x / n; this.y = y / n; this.z = z / n;
        }

        internal static Quaternion Identity => new Quaternion(1, 0, 0, 0);

        /// <summary>The shortest rotation that turns the direction of from into the direction of to.</summary>
        public static Quaternion RotationBetween(Vect from, Vect to)
        {
            if (from.IsNullTolerance || to.IsNullTolerance) return Identity;
            Vect a = from.Normalized;
            Vect b = to.Normalized;
            double d = a.DotProduct(b);
            if (d < -1 + Math.EPSILON)
            {
                // Half a turn about any axis normal to a.
                Vect axis = a.CrossProduct(Vect.UnitX);
                if (axis.IsNullTolerance) axis = a.CrossProduct(Vect.UnitY);
                axis = axis.Normalized;
                return new Quaternion(0, axis.x, axis.y, axis.z);
            }
            Vect c = a.CrossProduct(b);
            return new Quaternion(1 + d, c.x, c.y, c.z);
        }

        /// <summary>This rotation after other.</summary>
        internal Quaternion Times(Quaternion q) => new Quaternion(
            w * q.w - x * q.x - y * q.y - z * q.z,
            w * q.x + x * q.w + y * q.z - z * q.y,
            w * q.y - x * q.z + y * q.w + z * q.x,
            w * q.z + x * q.y - y * q.x + z * q.w);

        internal Quaternion Inverse => new Quaternion(w, -x, -y, -z);

        internal Vect Rotate(Vect v)
        {
            var u = new Vect(x, y, z);
            Vect t = 2 * u.CrossProduct(v);
            return v + w * t + u.CrossProduct(t);
        }
    }

    /// <summary>The points within radius of the segment center - halfExtent to center + halfExtent.</summary>
    public struct Capsule
    {
        internal readonly Vect center;
        internal readonly Vect halfExtent;
        internal readonly double radius;

        public Capsule(Vect center, Vect halfExtent, double radius)
        {
            this.center = center;
            this.halfExtent = halfExtent;
            this.radius = radius;
        }
    }

    public class Sphere
    {
        internal readonly Vect center;
        internal readonly double radius;

        public Sphere(Vect center, double radius)
        {
            this.center = center;
            this.radius = radius;
        }
    }
}
