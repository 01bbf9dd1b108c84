' Lists the built-in 2D meshes, each tagged with a MeshFactory attribute that names the type used
' to build it.
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories

Namespace SceneEngine_Toolkit.PredefinedMeshes

    Public Enum PredefinedMesh_e
        <MeshFactory(GetType(ArrowCircularBase2DFactory))> ArrowCircularBase2D = 1
        <MeshFactory(GetType(Arrow2DFactory))> Arrow2D = 2
        <MeshFactory(GetType(Circle2DFactory))> Circle2D = 3
        <MeshFactory(GetType(Annulus2DFactory))> Annulus2D = 4
        <MeshFactory(GetType(Quadrant2DFactory))> Quadrant2D = 5
        <MeshFactory(GetType(QuadrantAnnulus2DFactory))> QuadrantAnnulus2D = 6
        <MeshFactory(GetType(Factories.SemiCircle2D))> SemiCircle2D = 7
        <MeshFactory(GetType(Tool2DFactory))> Tool2D = 8
        ''' <summary>
        ''' None is zero and, unlike every other member, carries no factory attribute.
        ''' </summary>
        None = 0
    End Enum

End Namespace
