// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: the scene object with its transform, components,
// colliders and children, with only the members that GARLERIX.AllaVo calls. Nothing is drawn.
using System;
using System.Collections.Generic;
using System.Linq;

namespace GARLERIX.Eagle.SceneEngine
{
    public class SceneObject : IDisposable
    {
        private static int s_lastID;

        private readonly List<Component> m_components = new List<Component>();
        private readonly List<Collider> m_colliders = new List<Collider>();
        internal Scene m_scene;

        public SceneObject()
        {
            ID = ++s_lastID;
            Transform = new TransformComponent { SceneObjectRef = this };
        }

        public int ID { get; }

        /// <summary>Inactive objects are not picked, drawn nor measured.</summary>
        public bool Active { get; set; } = true;

        public SceneObjectMetadatas Metadatas { get; } = new SceneObjectMetadatas();

        public SceneObjectTag Tag { get; set; }

        /// <summary>Position, rotation and scale in the parent's frame (the scene's for a root object).</summary>
        public TransformComponent Transform { get; }

        public SceneObject Parent { get; private set; }

        public List<SceneObject> Children { get; } = new List<SceneObject>();

        /// <summary>The topmost ancestor, or this object when it has no parent.</summary>
        public SceneObject RootSceneObject => Parent == null ? this : Parent.RootSceneObject;

        /// <summary>The scene the root object was added to.</summary>
        public Scene Scene => RootSceneObject.m_scene;

        public void AddChild(SceneObject child)
        {
            child.Parent?.Children.Remove(child);
            child.Parent = this;
            Children.Add(child);
        }

        /// <summary>Detaches the child, and disposes it when dispose.</summary>
        public void RemoveChild(SceneObject child, bool dispose)
        {
            if (!Children.Remove(child)) return;
            child.Parent = null;
            if (dispose) child.Dispose();
        }

        /// <summary>Detaches every child and returns them, in their order.</summary>
        public IEnumerable<SceneObject> RemoveAllChildren()
        {
            var removed = new List<SceneObject>(Children);
            Children.Clear();
            foreach (var child in removed) child.Parent = null;
            return removed;
        }

        /// <summary>This object is the parent of so, or with recursive any ancestor of it.</summary>
        public bool IsParentOf(SceneObject so, bool recursive)
        {
            for (var p = so?.Parent; p != null; p = recursive ? p.Parent : null)
            {
                if (p == this) return true;
            }
            return false;
        }

        /// <summary>This object is a child of so, or with recursive any descendant of it.</summary>
        public bool IsChildOf(SceneObject so, bool recursive) => so != null && so.IsParentOf(this, recursive);

        /// <summary>Adds a new component of type T at the end of the object's components.</summary>
        /// <param name="index">Kept for the engine's signature: components keep their creation order.</param>
        public T CreateComponent<T>(int index = 0) where T : Component, new()
        {
            var component = new T { SceneObjectRef = this };
            m_components.Add(component);
            return component;
        }

        /// <summary>The index-th component of type T, or Nothing.</summary>
        public T GetComponent<T>(int index = 0) where T : Component
        {
            return m_components.OfType<T>().Skip(index).FirstOrDefault();
        }

        public bool TryGetComponent<T>(ref T component) where T : Component
        {
            component = GetComponent<T>();
            return component != null;
        }

        /// <summary>Adds a new collider of type T after the object's colliders.</summary>
        /// <param name="index">Kept for the engine's signature: colliders keep their creation order.</param>
        public T CreateCollider<T>(int index = 0) where T : Collider, new()
        {
            var collider = new T { SceneObjectRef = this };
            m_colliders.Add(collider);
            return collider;
        }

        /// <summary>The first collider, or Nothing.</summary>
        public Collider GetCollider() => m_colliders.FirstOrDefault();

        public bool TryGetCollider<T>(ref T collider) where T : Collider
        {
            collider = m_colliders.OfType<T>().FirstOrDefault();
            return collider != null;
        }

        /// <summary>
        /// Calls Update on every view-updatable component, in creation order, then with recursive does the same
        /// for the children. Inactive objects are updated too: their components may bring them back.
        /// </summary>
        public void UpdateComponents(double[] XForm, bool recursive)
        {
            foreach (var component in m_components.OfType<IViewUpdatableComponent>().ToList())
            {
                component.Update(XForm);
            }
            if (recursive)
            {
                foreach (var child in Children.ToList()) child.UpdateComponents(XForm, true);
            }
        }

        /// <summary>Disposes the components, the colliders and the children.</summary>
        public void Dispose()
        {
            foreach (var component in m_components) component.Dispose();
            foreach (var collider in m_colliders) collider.Dispose();
            foreach (var child in Children) child.Dispose();
            m_components.Clear();
            m_colliders.Clear();
        }
    }

    public class SceneObjectMetadatas
    {
        public string Name { get; set; }
    }

    public class SceneObjectTag
    {
        public string Name { get; set; }
    }
}
