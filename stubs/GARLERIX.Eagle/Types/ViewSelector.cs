// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: the view selector cube of its scene toolkit, with only
// the members that GARLERIX.AllaVo calls. Nothing is drawn.
using GARLERIX.Eagle.SceneEngine;

namespace GARLERIX.EagleAdapterModelGeom.SceneEngine_Toolkit.Types
{
    /// <summary>A cube that follows the view; picking one of its faces, edges or corners names a view.</summary>
    public class ViewSelector : SceneObject
    {
        public delegate void SelectedViewDelegate(string view);

        /// <summary>Called with the name of the view picked on the cube.</summary>
        public SelectedViewDelegate SelectedView;

        /// <param name="size">Side of the cube.</param>
        /// <param name="edge">Width of the edge and corner bands on the cube (a drawing detail).</param>
        /// <param name="collidable">Pickable, through a box collider of the cube.</param>
        public ViewSelector(double size, double edge, bool collidable)
        {
            CreateComponent<ViewComponent>();
            if (collidable)
            {
                CreateComponent<SelectionComponent>();
                double half = size / 2;
                CreateCollider<BoxCollider>().AABB = new Eagle.AxisAlignBox(-half, -half, -half, half, half, half);
            }
        }
    }
}
