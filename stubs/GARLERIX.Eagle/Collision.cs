// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: ray hit tests, with only the members that
// GARLERIX.AllaVo calls.
namespace GARLERIX.Eagle
{
    public static class Collision
    {
        /// <summary>
        /// True when the ray meets the box between its near and far; travel is then the ray parameter where it
        /// enters the box (not before near).
        /// </summary>
        public static bool IsColliding(AxisAlignBox box, Ray ray, ref double travel)
        {
            double enter = double.MinValue;
            double leave = double.MaxValue;
            for (int axis = 0; axis < 3; axis++)
            {
                double o = ray.origin[axis];
                double d = ray.direction[axis];
                double min = box.lowerBound[axis];
                double max = box.upperBound[axis];
                if (System.Math.Abs(d) < Math.EPSILON)
                {
                    if (o < min || o > max) return false;
                    continue;
                }
                double t1 = (min - o) / d;
                double t2 = (max - o) / d;
                enter = Math.Max(enter, System.Math.Min(t1, t2));
                leave = Math.Min(leave, System.Math.Max(t1, t2));
            }
            return Hit(ray, enter, leave, ref travel);
        }

        /// <summary>As for the box.</summary>
        public static bool IsColliding(Capsule capsule, Ray ray, ref double travel)
        {
            // The capsule is convex: the ray is inside it between the smallest and the largest of the
            // crossings of its two end spheres and of its side (where the side is between the ends).
            Vect a = capsule.center - capsule.halfExtent;
            Vect ba = capsule.halfExtent * 2;
            Vect oa = ray.origin - a;
            Vect d = ray.direction;
            double enter = double.MaxValue;
            double leave = double.MinValue;
            double baba = ba.Norm2;
            double bard = ba.DotProduct(d);
            double baoa = ba.DotProduct(oa);
            double qa = baba * d.Norm2 - bard * bard;
            double qb = baba * oa.DotProduct(d) - baoa * bard;
            double qc = baba * oa.Norm2 - baoa * baoa - capsule.radius * capsule.radius * baba;
            double h = qb * qb - qa * qc;
            if (qa > Math.EPSILON && h >= 0)
            {
                foreach (double t in new[] { (-qb - System.Math.Sqrt(h)) / qa, (-qb + System.Math.Sqrt(h)) / qa })
                {
                    double along = baoa + t * bard;
                    if (along >= 0 && along <= baba)
                    {
                        enter = Math.Min(enter, t);
                        leave = Math.Max(leave, t);
                    }
                }
            }
            foreach (Vect end in new[] { a, a + ba })
            {
                double t1, t2;
                if (SphereCrossings(end, capsule.radius, ray, out t1, out t2))
                {
                    enter = Math.Min(enter, t1);
                    leave = Math.Max(leave, t2);
                }
            }
            return enter <= leave && Hit(ray, enter, leave, ref travel);
        }

        internal static bool IsColliding(Sphere sphere, Ray ray, ref double travel)
        {
            double t1, t2;
            return SphereCrossings(sphere.center, sphere.radius, ray, out t1, out t2) && Hit(ray, t1, t2, ref travel);
        }

        private static bool SphereCrossings(Vect center, double radius, Ray ray, out double t1, out double t2)
        {
            Vect oc = ray.origin - center;
            double a = ray.direction.Norm2;
            double b = oc.DotProduct(ray.direction);
            double c = oc.Norm2 - radius * radius;
            double h = b * b - a * c;
            t1 = t2 = 0;
            if (a < Math.EPSILON || h < 0) return false;
            t1 = (-b - System.Math.Sqrt(h)) / a;
            t2 = (-b + System.Math.Sqrt(h)) / a;
            return true;
        }

        private static bool Hit(Ray ray, double enter, double leave, ref double travel)
        {
            if (enter > leave || leave < ray.near || enter > ray.far) return false;
            travel = Math.Max(enter, ray.near);
            return true;
        }
    }
}
