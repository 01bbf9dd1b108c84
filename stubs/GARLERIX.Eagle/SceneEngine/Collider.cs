// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: colliders, the shapes a ray picks a scene object by,
// with only the members that GARLERIX.AllaVo calls.
using System.Runtime.InteropServices;

namespace GARLERIX.Eagle.SceneEngine
{
    /// <summary>A shape in its object's own frame.</summary>
    public abstract class Collider : Component
    {
        public abstract AxisAlignBox BoundingBox { get; }

        /// <summary>True when the ray (in the object's frame) meets the shape; travel is the ray parameter there.</summary>
        public bool IsColliding(Ray ray, ref double travel) => _isColliding(ray, ref travel);

        protected abstract bool _isColliding(Ray ray, [Optional, DefaultParameterValue(0.0)] ref double out_travel);

        /// <summary>Whether the screen point hovers the shape; no shape of the engine is picked this way.</summary>
        protected virtual bool _isHovering(double x, double y) => false;
    }

    public class BoxCollider : Collider
    {
        /// <summary>The zero box at the object's origin until set.</summary>
        public AxisAlignBox AABB { get; set; } = new AxisAlignBox(0, 0, 0, 0, 0, 0);

        public override AxisAlignBox BoundingBox => AABB;

        protected override bool _isColliding(Ray ray, [Optional, DefaultParameterValue(0.0)] ref double out_travel)
        {
            return !AABB.IsEmpty && Collision.IsColliding(AABB, ray, ref out_travel);
        }
    }

    /// <summary>A box collider of the program's overlays: a ray that hits its box reports the travel
    /// double.NegativeInfinity, nearer than any collider without priority reports, so the overlay takes
    /// the pick from whatever lies in front of it.</summary>
    public class PriorityBoxCollider : BoxCollider
    {
        protected override bool _isColliding(Ray ray, [Optional, DefaultParameterValue(0.0)] ref double out_travel)
        {
            if (!base._isColliding(ray, ref out_travel)) return false;
            out_travel = double.NegativeInfinity;
            return true;
        }
    }

    public class SphereCollider : Collider
    {
        public Sphere sphere;

        public override AxisAlignBox BoundingBox => sphere == null ? null : new AxisAlignBox(
            sphere.center.x - sphere.radius, sphere.center.y - sphere.radius, sphere.center.z - sphere.radius,
            sphere.center.x + sphere.radius, sphere.center.y + sphere.radius, sphere.center.z + sphere.radius);

        protected override bool _isColliding(Ray ray, [Optional, DefaultParameterValue(0.0)] ref double out_travel)
        {
            return sphere != null && Collision.IsColliding(sphere, ray, ref out_travel);
        }
    }
}
