// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: a scene object's transform and its coordinate system,
// with only the members that GARLERIX.AllaVo calls.
namespace GARLERIX.Eagle.SceneEngine
{
    /// <summary>
    /// Places the object in its parent's frame: a point p of the object is Position + Rotation(Scale * p) there.
    /// </summary>
    public class TransformComponent : Component
    {
        private Vect m_position;
        private Vect m_scale = new Vect(1.0);
        private Quaternion m_rotation = Quaternion.Identity;

        public TransformComponent()
        {
            Sys = new CoordinatesSystem(this);
        }

        public Vect Position
        {
            get { return m_position; }
            set { m_position = value; Sys.ResetCache(); }
        }

        /// <summary>Scale along the object's own axes.</summary>
        public Vect Scale
        {
            get { return m_scale; }
            set { m_scale = value; Sys.ResetCache(); }
        }

        /// <summary>The rotation built up by Rotate since the last ResetRotation.</summary>
        public Quaternion CumulatedRotation => m_rotation;

        /// <summary>The object's coordinate system in its parent's frame.</summary>
        public CoordinatesSystem Sys { get; }

        /// <summary>The object's X axis, in its parent's frame.</summary>
        public Vect X => m_rotation.Rotate(Vect.UnitX);

        public Vect Y => m_rotation.Rotate(Vect.UnitY);

        public Vect Z => m_rotation.Rotate(Vect.UnitZ);

        /// <summary>Turns the object by rotation, about its position, in its parent's frame.</summary>
        public void Rotate(Quaternion rotation)
        {
            m_rotation = rotation.Times(m_rotation);
            Sys.ResetCache();
        }

        public void ResetRotation()
        {
            m_rotation = Quaternion.Identity;
            Sys.ResetCache();
        }

        /// <summary>A direction: from the parent's frame into the object's with toObject, else the other way.</summary>
        public Vect ApplyToVect(Vect vect, bool toObject)
        {
            if (toObject)
            {
                Vect v = m_rotation.Inverse.Rotate(vect);
                return new Vect(v.x / m_scale.x, v.y / m_scale.y, v.z / m_scale.z);
            }
            return m_rotation.Rotate(vect.HadamardProduct(m_scale));
        }

        /// <summary>A point: from the parent's frame into the object's with toObject, else the other way.</summary>
        public Vect ApplyToPoint(Vect point, bool toObject)
        {
            return toObject ? ApplyToVect(point - m_position, true) : ApplyToVect(point, false) + m_position;
        }

        /// <summary>
        /// A new ray, from the parent's frame into the object's with toObject, else the other way. Its parameter
        /// (near, far, travel) keeps its meaning in both frames.
        /// </summary>
        public Ray ApplyTo(Ray ray, bool toObject)
        {
            return new Ray(ray, ApplyToPoint(ray.origin, toObject), ApplyToVect(ray.direction, toObject));
        }
    }

    /// <summary>
    /// Origin and axes of an object in its parent's frame. A transform's system follows it; ResetCache makes it
    /// read the transform again. A copy keeps its values.
    /// </summary>
    public class CoordinatesSystem
    {
        private readonly TransformComponent m_transform;
        private bool m_cached;
        private Vect m_origin, m_x, m_y, m_z;
        private double[] m_xformTo;

        internal CoordinatesSystem(TransformComponent transform)
        {
            m_transform = transform;
        }

        private CoordinatesSystem Read()
        {
            if (!m_cached && m_transform != null)
            {
                m_origin = m_transform.Position;
                m_x = m_transform.X;
                m_y = m_transform.Y;
                m_z = m_transform.Z;
                m_xformTo = XFormOf(m_transform);
                m_cached = true;
            }
            return this;
        }

        public Vect Origin
        {
            get { return Read().m_origin; }
            set { Read().m_origin = value; }
        }

        public Vect X => Read().m_x;

        public Vect Y => Read().m_y;

        public Vect Z => Read().m_z;

        /// <summary>The XForm that takes a point of the parent's frame into the object's.</summary>
        public double[] XFormTo => Read().m_xformTo;

        public void ResetCache()
        {
            if (m_transform != null) m_cached = false;
        }

        public CoordinatesSystem Copie()
        {
            Read();
            return new CoordinatesSystem(null)
            {
                m_origin = m_origin, m_x = m_x, m_y = m_y, m_z = m_z,
                m_xformTo = (double[])m_xformTo.Clone(), m_cached = true
            };
        }

        private static double[] XFormOf(TransformComponent transform)
        {
            // The columns of the matrix are the images of the parent's axes; the translation takes the position to 0.
            Vect i = transform.ApplyToVect(Vect.UnitX, true);
            Vect j = transform.ApplyToVect(Vect.UnitY, true);
            Vect k = transform.ApplyToVect(Vect.UnitZ, true);
            Vect t = transform.ApplyToPoint(new Vect(), true);
            return new[] { i.x, j.x, k.x, i.y, j.y, k.y, i.z, j.z, k.z, t.x, t.y, t.z, 1, 0, 0, 0 };
        }
    }
}
