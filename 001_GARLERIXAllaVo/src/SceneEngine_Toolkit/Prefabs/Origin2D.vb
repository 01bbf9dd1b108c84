Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Colliders
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Drag handle of the Dynamic* prefabs: the flat predefined Circle2D disc in the plane Z = 0,
    ''' in the shared origin materials. The caller adds the manipulator and the other components.
    ''' </summary>
    Public Class Origin2D
        Inherits SceneObject

        ''' <summary>
        ''' A collidable handle carries its own disc collider, of the Circle2D mesh's radius, so it
        ''' can be picked and its box read through GetCollider.
        ''' </summary>
        Public Sub New(Optional collidable As Boolean = False)
            CreateComponent(Of PredefinedMeshComponent)(0).PredefinedMesh = PredefinedMesh_e.Circle2D
            Dim render = CreateComponent(Of Render3D)()
            render.BaseMaterial = ColorsMgr.OriginMaterial
            render.BaseMaterial2D = ColorsMgr.OriginMaterial2D
            'If collidable is activated: add circle collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                CreateCollider(Of Circle2DCollider)().Init(Circle2DFactory.Radius)
            End If
        End Sub
    End Class
End Namespace
