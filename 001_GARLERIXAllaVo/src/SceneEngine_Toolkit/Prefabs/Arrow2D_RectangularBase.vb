' Builds a scene object that shows the predefined Arrow2D mesh and can optionally be picked. The
' constructor adds the mesh component first and then a Render3D component that holds a specular 3D
' material and a 2D material. The Material and Material2D properties read and replace the
' materials on the first Render3D component, so they only work after the constructor has created
' it.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Flat arrow on a rectangular tube, drawn from the predefined Arrow2D mesh: it lies in the
    ''' plane Y = 0 and points along +Z from the origin.
    ''' </summary>
    Public Class Arrow2D_RectangularBase
        Inherits SceneObject

        Public Sub New(Optional collidable As Boolean = False)
            Dim meshComp = CreateComponent(Of PredefinedMeshComponent)(0)
            meshComp.PredefinedMesh = PredefinedMesh_e.Arrow2D

            Dim render = CreateComponent(Of Render3D)()
            ' The 3D material is created as a BaseSpecularMaterial because the Material getter
            ' casts the renderer's material back to that type.
            render.BaseMaterial = New BaseSpecularMaterial With
                                    {
                                        .Albedo = Color.RGB.FromArgb(255, 255, 255, 255),
                                        .Ambient = 0.7,
                                        .Diffuse = 0.4,
                                        .Specular = 0.9,
                                        .Shininess = 0.1,
                                        .Transparency = 0.1,
                                        .Emission = 0.3,
                                        .DepthTest = DepthTestMode.Default
                                    }
            render.BaseMaterial2D = New Material2D With
                                    {
                                        .Red = 0.3,
                                        .Green = 0.3,
                                        .Blue = 0.3,
                                        .Alpha = 0.8,
                                        .Lighting = LightMode.Default,
                                        .LineWidth = 1.1,
                                        .DepthTest = DepthTestMode.Default
                                    }
            'If collidable is activated: add box collider
            If collidable Then
                ' Picking needs both parts: the selection component and the box collider built
                ' from the mesh component's box.
                CreateComponent(Of SelectionComponent)()
                ' The picking box is the predefined mesh's box: x ±10, y 0 and z 0 to 55.
                CreateCollider(Of BoxCollider)().AABB = meshComp.Box
            End If
        End Sub

        Public Property Material As BaseSpecularMaterial
            Get
                ' DirectCast throws if other code has put a Material that is not a
                ' BaseSpecularMaterial on this Render3D.
                Return DirectCast(GetComponent(Of Render3D)(0).BaseMaterial, BaseSpecularMaterial)
            End Get
            Set(value As BaseSpecularMaterial)
                ' Nothing is ignored, so the renderer keeps the material it already had, either
                ' from the constructor or from an earlier assignment.
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial = value
                End If
            End Set
        End Property
        Public Property Material2D As Material2D
            Get
                Return GetComponent(Of Render3D)(0).BaseMaterial2D
            End Get
            Set(value As Material2D)
                ' Nothing is ignored here too, so the getter keeps returning the last 2D material
                ' that was set.
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial2D = value
                End If
            End Set
        End Property
    End Class
End Namespace
