// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: the interface of the components that follow the view.
namespace GARLERIX.Eagle
{
    /// <summary>A component that the scene updates on every frame with the view transform.</summary>
    public interface IViewUpdatableComponent
    {
        bool UpdateActivated { get; set; }

        void Update(double[] XForm);
    }
}
