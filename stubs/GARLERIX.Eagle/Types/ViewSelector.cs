// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: the view selector cube of its scene toolkit, with only
// the members that GARLERIX.AllaVo calls. Nothing is drawn.
using System.Collections.Generic;
using GARLERIX.Eagle.SceneEngine;

namespace GARLERIX.EagleAdapterModelGeom.SceneEngine_Toolkit.Types
{
    /// <summary>A cube that follows the view; picking one of its faces, edges or corners names a view.</summary>
    public class ViewSelector : SceneObject
    {
        public delegate void SelectedViewDelegate(string view);

        /// <summary>Called with the name of the view picked on the cube.</summary>
        public SelectedViewDelegate SelectedView;

        private readonly double m_half;
        private readonly double m_edge;

        /// <param name="size">Side of the cube.</param>
        /// <param name="edge">Width of the edge and corner bands on the cube.</param>
        /// <param name="collidable">Pickable, through a box collider of the cube.</param>
        public ViewSelector(double size, double edge, bool collidable)
        {
            m_half = size / 2;
            m_edge = edge;
            CreateComponent<ViewComponent>();
            if (collidable)
            {
                CreateComponent<CubeSelection>();
                CreateCollider<CubeCollider>().AABB = new Eagle.AxisAlignBox(-m_half, -m_half, -m_half, m_half, m_half, m_half);
            }
        }

        /// <summary>
        /// The view of the point where the cube was last hit (in its frame): the faces it lies within the bands of,
        /// as OrientActiveView takes them, e.g. FRONT, FRONT/RIGHT, RIGHT/TOP, TOP/FRONT/RIGHT.
        /// </summary>
        private void Pick(Eagle.Vect hit)
        {
            var names = new List<string>();
            if (System.Math.Abs(hit.z) >= m_half - m_edge) names.Add(hit.z > 0 ? "FRONT" : "BACK");
            if (System.Math.Abs(hit.x) >= m_half - m_edge) names.Add(hit.x > 0 ? "RIGHT" : "LEFT");
            // A corner names TOP or BOTTOM first, an edge last.
            if (System.Math.Abs(hit.y) >= m_half - m_edge)
                names.Insert(names.Count == 2 ? 0 : names.Count, hit.y > 0 ? "TOP" : "BOTTOM");
            SelectedView?.Invoke(string.Join("/", names));
        }

        /// <summary>Keeps where the ray last entered the cube.</summary>
        private class CubeCollider : BoxCollider
        {
            internal Eagle.Vect Hit;

            protected override bool _isColliding(Eagle.Ray ray, ref double out_travel)
            {
                if (!base._isColliding(ray, ref out_travel)) return false;
                Hit = ray.origin + out_travel * ray.direction;
                return true;
            }
        }

        /// <summary>A left click on the cube picks the view where the mouse's ray entered it.</summary>
        private class CubeSelection : SelectionComponent
        {
            protected override void OnSelected()
            {
                var cube = (ViewSelector)SceneObjectRef;
                cube.Pick(((CubeCollider)cube.GetCollider()).Hit);
            }
        }
    }
}
