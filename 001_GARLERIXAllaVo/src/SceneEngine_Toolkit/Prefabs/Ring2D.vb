Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.Adapter.ModelGeom
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components.Tags
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Colliders
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
Imports GARLERIX.AllaVo.SceneEngine_Toolkit
Imports GARLERIX.Eagle.SceneEngine
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Flat quarter ring drawn from the predefined QuadrantAnnulus2D mesh, with an optional
    ''' quadrant annulus collider.
    ''' </summary>
    Public Class Ring2D
        Inherits SceneObject
        ''' <summary>
        ''' Concatenates the ring's ID into a fixed label; an ID of 7 gives "Ring2D : {ID:7}".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "Ring2D : {ID:" & ID & "}"
        End Function
        'Constantes 
        Private m_annulusSmallRadius As Double = 60
        ''' <summary>
        ''' The inner and outer radii are read only once, in the constructor, where they are handed
        ''' to the collider's Init when the ring is collidable.
        ''' </summary>
        Private m_annulusBigRadius As Double = 80
        Private m_offsetExtremity As Double = 10

        ''' <summary>
        ''' Builds the ring from components. The predefined mesh selects the geometry, and one
        ''' Render3D carries both a 3D specular material and a 2D material. Selection and collision
        ''' are added only when collidable is True.
        ''' </summary>
        Public Sub New(Optional collidable As Boolean = False)
            'Icons size
            Dim offsetSizeRatio As Double
            ' Icons larger than 20 scale the ratio by size / 16, so a size of 32 gives 2. A size
            ' of 20 or less gives 1.
            If NetTools.NetToolsMgr.UIImageSizeToUse > 20 Then
                offsetSizeRatio = NetTools.NetToolsMgr.UIImageSizeToUse / 16
            Else
                offsetSizeRatio = 1
            End If

            'Add ring mesh
            CreateComponent(Of PredefinedMeshComponent)(0).PredefinedMesh = PredefinedMesh_e.QuadrantAnnulus2D
            ' Both materials below are set on this one Render3D instance, which the Material
            ' property later reaches as the first Render3D component.
            Dim render = CreateComponent(Of Render3D)()
            ' The Material getter casts this back with DirectCast, so whatever sits here must
            ' remain a BaseSpecularMaterial.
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
            ' 2D rendering uses its own dark grey material at 0.8 alpha and a 1.1 line width,
            ' independent of the 3D material above.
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
            'If collidable is activated: add quadrant annulus collider
            If collidable Then
                ' Selection is created together with the collider, so a ring built with collidable
                ' False gets neither.
                CreateComponent(Of SelectionComponent)()
                Dim colli As QuadrantAnnulus2DCollider = CreateCollider(Of QuadrantAnnulus2DCollider)()
                ' Init takes the inner radius first and the outer second; 60 and 80 give a band 20
                ' units wide.
                colli.Init(m_annulusSmallRadius, m_annulusBigRadius)
            End If
        End Sub

        ''' <summary>
        ''' Assigning Nothing is ignored, so the current material stays in place.
        ''' </summary>
        Public Property Material As BaseSpecularMaterial
            Get
                ' Reads the first Render3D, the one created in the constructor; DirectCast throws
                ' InvalidCastException if some other material type was assigned to it.
                Return DirectCast(GetComponent(Of Render3D)(0).BaseMaterial, BaseSpecularMaterial)
            End Get
            Set(value As BaseSpecularMaterial)
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial = value
                End If
            End Set
        End Property
    End Class

End Namespace
