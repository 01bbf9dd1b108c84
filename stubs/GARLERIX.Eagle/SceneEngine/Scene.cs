// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: the scene (its objects, box, picking ray, hover and
// selection), with only the members that GARLERIX.AllaVo calls. Draw draws nothing.
using System.Collections.Generic;
using TelvaBex;

namespace GARLERIX.Eagle.SceneEngine
{
    public class Scene
    {
        private readonly List<SceneObject> m_objects = new List<SceneObject>();
        private AxisAlignBox m_box = AxisAlignBox.Empty;
        private bool m_changed;
        private bool m_viewPortChanged;

        public Scene()
        {
            Hover = new SceneHover(this);
            Selection = new SceneSelection(this);
        }

        /// <summary>The picking ray, in the scene's frame.</summary>
        public Ray Ray { get; set; } = new Ray();

        public SceneHover Hover { get; }

        public SceneSelection Selection { get; }

        public bool ViewPortChanged
        {
            get { return m_viewPortChanged; }
            set { m_viewPortChanged = value; if (value) m_changed = true; }
        }

        /// <summary>True once after each change of objects, hover, selection or viewport.</summary>
        public bool ConsumeChanges
        {
            get
            {
                bool changed = m_changed;
                m_changed = false;
                m_viewPortChanged = false;
                return changed;
            }
        }

        internal void Changed() => m_changed = true;

        /// <summary>Adds a root object; with computeAABB the scene box is measured again.</summary>
        public void Add(SceneObject obj, bool computeAABB)
        {
            m_objects.Add(obj);
            obj.m_scene = this;
            Changed();
            if (computeAABB) ComputeAABB();
        }

        /// <summary>Takes a root object out of the scene, and disposes it when dispose.</summary>
        public void Remove(SceneObject obj, bool dispose)
        {
            if (!m_objects.Remove(obj)) return;
            obj.m_scene = null;
            if (Hover.HoveredObject != null && (Hover.HoveredObject == obj || Hover.HoveredObject.IsChildOf(obj, true))) Hover.HoverOne(null);
            Selection.Deselect(obj);
            Changed();
            if (dispose) obj.Dispose();
        }

        /// <summary>The root objects, in the order they were added.</summary>
        public IEnumerable<SceneObject> GetAllObjects() => m_objects.ToArray();

        /// <summary>Measures the scene box: the collider boxes of the active objects, in the scene's frame.</summary>
        public void ComputeAABB()
        {
            m_box = AxisAlignBox.Empty;
            foreach (var obj in m_objects) AddBox(obj, new List<TransformComponent>());
        }

        private void AddBox(SceneObject obj, List<TransformComponent> path)
        {
            if (!obj.Active) return;
            path.Insert(0, obj.Transform);
            var bounds = obj.GetCollider()?.BoundingBox;
            if (bounds != null && !bounds.IsEmpty)
            {
                foreach (Vect corner in bounds.Corners())
                {
                    Vect p = corner;
                    foreach (var transform in path) p = transform.ApplyToPoint(p, false);
                    m_box = m_box.Add(p);
                }
            }
            foreach (var child in obj.Children) AddBox(child, path);
            path.RemoveAt(0);
        }

        /// <summary>The scene box of the last ComputeAABB, as a new kernel box (all 0 while it is empty).</summary>
        public ELVENOBox GetBox()
        {
            var box = new ELVENOBoxManaged();
            if (m_box.IsEmpty) box.Create(0, 0, 0, 0, 0, 0);
            else box.Create(m_box.Xmin, m_box.Xmax, m_box.Ymin, m_box.Ymax, m_box.Zmin, m_box.Zmax);
            return box;
        }

        /// <summary>Draws the scene in the current view; there is no renderer here.</summary>
        public void Draw(int mode)
        {
        }
    }

    /// <summary>The object under the cursor.</summary>
    public class SceneHover
    {
        private readonly Scene m_scene;

        internal SceneHover(Scene scene) { m_scene = scene; }

        public SceneObject HoveredObject { get; private set; }

        public bool HasHovered => HoveredObject != null;

        /// <summary>Hovers obj (Nothing for none) and no other object.</summary>
        public void HoverOne(SceneObject obj)
        {
            if (obj == HoveredObject) return;
            SetHovered(HoveredObject, false);
            HoveredObject = obj;
            SetHovered(obj, true);
            m_scene.Changed();
        }

        private static void SetHovered(SceneObject obj, bool hovered)
        {
            var selection = obj?.GetComponent<SelectionComponent>();
            if (selection != null) selection.Hovered = hovered;
        }
    }

    /// <summary>The selected objects.</summary>
    public class SceneSelection
    {
        private readonly Scene m_scene;
        private readonly List<SceneObject> m_selected = new List<SceneObject>();

        internal SceneSelection(Scene scene) { m_scene = scene; }

        public bool HasSelected => m_selected.Count > 0;

        /// <summary>Selects obj alone; Nothing clears the selection.</summary>
        public void SelectOne(SceneObject obj)
        {
            foreach (var selected in m_selected.ToArray())
            {
                if (selected != obj) Deselect(selected);
            }
            if (obj != null && !m_selected.Contains(obj))
            {
                m_selected.Add(obj);
                SetSelected(obj, true);
                m_scene.Changed();
            }
        }

        public void Deselect(SceneObject obj)
        {
            if (!m_selected.Remove(obj)) return;
            SetSelected(obj, false);
            m_scene.Changed();
        }

        private static void SetSelected(SceneObject obj, bool selected)
        {
            var selection = obj.GetComponent<SelectionComponent>();
            if (selection != null) selection.Selected = selected;
        }
    }
}
