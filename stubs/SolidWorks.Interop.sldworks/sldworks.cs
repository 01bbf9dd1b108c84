// Stand-in for the CAD host's interop assembly SolidWorks.Interop.sldworks: the body, face, edge, feature and
// tessellation interfaces, with only the members that GARLERIX.AllaVo calls. The host hands out the objects;
// nothing here creates one.
namespace SolidWorks.Interop.sldworks
{
    public interface IBody2
    {
        /// <summary>Tessellation of the faces given, or of the whole body for Nothing.</summary>
        object GetTessellation(object FaceList);
    }

    public interface IFace2
    {
        object MaterialPropertyValues { get; set; }

        /// <summary>The feature that made the face (an IFeature).</summary>
        object GetFeature();

        bool HasMaterialPropertyValues();
    }

    public interface IEdge
    {
    }

    public interface IFeature
    {
        object GetMaterialPropertyValues();

        bool HasMaterialPropertyValues();
    }

    public interface Tessellation
    {
        bool NeedEdgeFinMap { get; set; }

        bool NeedErrorList { get; set; }

        bool NeedFaceFacetMap { get; set; }

        bool NeedVertexParams { get; set; }

        bool NeedVertexNormal { get; set; }

        bool ImprovedQuality { get; set; }

        int MatchType { get; set; }

        /// <summary>Computes the facets with the options set; False when it fails.</summary>
        bool Tessellate();
    }
}
