// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: the components a scene object carries, with only the
// members that GARLERIX.AllaVo calls. Drawing components keep their settings and draw nothing.
using System;

namespace GARLERIX.Eagle.SceneEngine
{
    public class Component : IDisposable
    {
        /// <summary>The scene object that carries this component.</summary>
        public SceneObject SceneObjectRef { get; internal set; }

        /// <summary>The transform of the scene object.</summary>
        public TransformComponent Transform => SceneObjectRef?.Transform;

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }
    }

    /// <summary>Hover and selection state, set by the scene's Hover and Selection.</summary>
    public class SelectionComponent : Component
    {
        private bool m_selected;

        public bool Hovered { get; internal set; }

        public bool Selected
        {
            get { return m_selected; }
            internal set { m_selected = value; if (value) OnSelected(); }
        }

        /// <summary>Called when the object is selected (by a left click in the scene view).</summary>
        protected virtual void OnSelected()
        {
        }
    }

    /// <summary>The materials the object is drawn with.</summary>
    public class Render3D : Component
    {
        public Material BaseMaterial { get; set; }

        public Material2D BaseMaterial2D { get; set; }
    }

    /// <summary>A mesh the program builds itself.</summary>
    public class CustomMeshComponent : Component
    {
        public TelvaBex.ELVENOMesh CustomMesh { get; set; }

        public TelvaBex.ELVENOMesh ELVENOMesh => CustomMesh;
    }

    /// <summary>Base of the components that hold a kernel mesh.</summary>
    public class MeshComponent : Component
    {
        /// <summary>The mesh (a kernel mesh object).</summary>
        protected object m_mesh;

        /// <summary>The GL acceleration flag given to the mesh.</summary>
        protected bool m_GLaccel;

        public MeshComponent()
        {
        }
    }

    /// <summary>An object drawn by the view through its own IGLDraw.</summary>
    public class IGLDrawComponent : Component
    {
        public enum DrawModeValue
        {
            Default = 0,
            DrawNoVertices = 1
        }

        public DrawModeValue DrawMode { get; set; }

        /// <summary>The object to draw: a kernel object (a TelvaBex.IGLDraw, an outline) or a view bitmap.</summary>
        public object IGLDraw { get; set; }
    }

    /// <summary>Keeps the object facing the view while enabled.</summary>
    public class ViewComponent : Component
    {
        public bool Enabled { get; set; } = true;
    }
}
