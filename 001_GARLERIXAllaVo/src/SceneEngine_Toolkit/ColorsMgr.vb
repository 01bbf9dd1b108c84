' Holds the shared materials the scene toolkit draws with: lit BaseSpecularMaterial instances for
' surfaces and Material2D instances for line work, most of them in pairs that reuse one RGB color.
' A few private Drawing.Color values are read while the module initializes. Module fields are set
' in declaration order, so those colors must stay declared above the materials built from them.
' Each material is created once and handed out by reference through a field or a read-only
' property. Changing a property on a returned object, as SetMeshFaceTransparency does, therefore
' changes it for every caller holding that instance.
Imports GARLERIX.Eagle.SceneEngine

Namespace SceneEngine_Toolkit
Public Module ColorsMgr

    ''' <summary>
    ''' Base box color. BoxEdge_Color, MeshBox, MeshBox2D and the hover, click and select albedos
    ''' are all computed from it, so editing these three channels recolors all of them together.
    ''' </summary>
    Private ReadOnly Box_Color As Drawing.Color = Drawing.Color.FromArgb(30, 160, 255)
    ''' <summary>
    ''' Darker edge shade made by scaling each channel by 0.6, so (30, 160, 255) becomes (18, 96,
    ''' 153). It reads Box_Color during module initialization, which is why Box_Color has to be
    ''' declared first.
    ''' </summary>
    Private ReadOnly BoxEdge_Color As Drawing.Color = Drawing.Color.FromArgb(Box_Color.R * 0.6, Box_Color.G * 0.6, Box_Color.B * 0.6)
    ''' <summary>
    ''' Orange (255, 128, 0) used as the albedo of MaterialDefault and, scaled by 0.6, as the line
    ''' color of MaterialDefault2D.
    ''' </summary>
    Private ReadOnly HighlightedFaceEdge_Color As Drawing.Color = Drawing.Color.FromArgb(255, 128, 0)

    'MeshBox Colors
    Public MeshBox As New BaseSpecularMaterial With {.Albedo = Eagle.Color.RGB.FromArgb(255, Box_Color.R, Box_Color.G, Box_Color.B),
                                                     .Ambient = 0.7,
                                                     .Diffuse = 0.4,
                                                     .Specular = 0.9,
                                                     .Shininess = 0.1,
                                                     .Transparency = 0.5,
                                                     .Emission = 0.3,
                                                     .DepthTest = DepthTestMode.Enabled}

    ''' <summary>
    ''' Edge material for the box, filled from BoxEdge_Color so it stays a darker shade of the
    ''' MeshBox fill. It is a public field, not a ReadOnly one, so callers can swap the whole
    ''' instance as well as change its properties.
    ''' </summary>
    Public MeshBox2D As New Eagle.SceneEngine.Material2D() With {.RedInt = BoxEdge_Color.R,
                                                                   .GreenInt = BoxEdge_Color.G,
                                                                   .BlueInt = BoxEdge_Color.B,
                                                                   .Alpha = 1.0,
                                                                   .Lighting = LightMode.Unspecified,
                                                                   .LineWidth = 2.1,
                                                                   .DepthTest = DepthTestMode.Unspecified}

    'Dynamic Mesh Colors
    Public DynamicMesh2D As New Eagle.SceneEngine.Material2D() With {.RedInt = 20,
                                                                        .GreenInt = 20,
                                                                        .BlueInt = 20,
                                                                        .Alpha = 1.0,
                                                                        .Lighting = LightMode.Unspecified,
                                                                        .LineWidth = 2.1,
                                                                        .DepthTest = DepthTestMode.Unspecified}

    'OriginMesh Colors
    Friend MaterialDefault As New BaseSpecularMaterial With {.Albedo = Eagle.Color.RGB.FromArgb(255, HighlightedFaceEdge_Color.R, HighlightedFaceEdge_Color.G, HighlightedFaceEdge_Color.B),
                                                             .Ambient = 0.7,
                                                             .Diffuse = 0.4,
                                                             .Specular = 0.9,
                                                             .Shininess = 0.1,
                                                             .Opacity = 0.95,
                                                             .Emission = 0.3,
                                                             .DepthTest = DepthTestMode.Unspecified}

    ''' <summary>
    ''' Each albedo channel lies halfway between the box color and 255, giving a lighter tint: red
    ''' is (30 + 255) / 2 = 142.5, green (160 + 255) / 2 = 207.5, and blue stays at 255. The hover,
    ''' click and select materials use identical settings, but each is its own instance, so one can
    ''' be edited without touching the other two.
    ''' </summary>
    Public ReadOnly Property HoverMaterial As New BaseSpecularMaterial With {.Albedo = Eagle.Color.RGB.FromArgb(255, (Box_Color.R + 255) / 2, (Box_Color.G + 255) / 2, (Box_Color.B + 255) / 2),
                                                             .Ambient = 0.7,
                                                             .Diffuse = 0.4,
                                                             .Specular = 0.9,
                                                             .Shininess = 0.1,
                                                             .Opacity = 0.95,
                                                             .Emission = 0.3,
                                                             .DepthTest = DepthTestMode.Unspecified}

    ''' <summary>
    ''' Same construction as HoverMaterial. As an auto-implemented read-only property it always
    ''' returns the single instance created at module initialization, although that instance's own
    ''' properties remain writable.
    ''' </summary>
    Public ReadOnly Property ClickMaterial As New BaseSpecularMaterial With {.Albedo = Eagle.Color.RGB.FromArgb(255, (Box_Color.R + 255) / 2, (Box_Color.G + 255) / 2, (Box_Color.B + 255) / 2),
                                                             .Ambient = 0.7,
                                                             .Diffuse = 0.4,
                                                             .Specular = 0.9,
                                                             .Shininess = 0.1,
                                                             .Opacity = 0.95,
                                                             .Emission = 0.3,
                                                             .DepthTest = DepthTestMode.Unspecified}

    ''' <summary>
    ''' Third copy of the lightened box material. It is separate from HoverMaterial and
    ''' ClickMaterial, so selection-specific settings can be changed here alone.
    ''' </summary>
    Public ReadOnly Property SelectMaterial As New BaseSpecularMaterial With {.Albedo = Eagle.Color.RGB.FromArgb(255, (Box_Color.R + 255) / 2, (Box_Color.G + 255) / 2, (Box_Color.B + 255) / 2),
                                                             .Ambient = 0.7,
                                                             .Diffuse = 0.4,
                                                             .Specular = 0.9,
                                                             .Shininess = 0.1,
                                                             .Opacity = 0.95,
                                                             .Emission = 0.3,
                                                             .DepthTest = DepthTestMode.Unspecified}

    ''' <summary>
    ''' Line partner of MaterialDefault: the orange (255, 128, 0) scaled by 0.6 gives 153, 76.8 and
    ''' 0. Its 1.1 line width is thinner than the 2.1 used for box and region outlines.
    ''' </summary>
    Friend MaterialDefault2D As New Material2D() With {.RedInt = HighlightedFaceEdge_Color.R * 0.6,
                                                           .GreenInt = HighlightedFaceEdge_Color.G * 0.6,
                                                           .BlueInt = HighlightedFaceEdge_Color.B * 0.6,
                                                           .Alpha = 0.95,
                                                           .Lighting = LightMode.Unspecified,
                                                           .LineWidth = 1.1,
                                                           .DepthTest = DepthTestMode.Unspecified}

    ''' <summary>
    ''' White origin material. It sets Transparency 0.1, whereas MaterialDefault and the hover,
    ''' click and select materials set Opacity 0.95.
    ''' </summary>
    Friend OriginMaterial As New BaseSpecularMaterial With {.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
                                                                     .Ambient = 0.7,
                                                                     .Diffuse = 0.4,
                                                                     .Specular = 0.9,
                                                                     .Shininess = 0.1,
                                                                     .Transparency = 0.1,
                                                                     .Emission = 0.3,
                                                                     .DepthTest = DepthTestMode.Unspecified}

    ''' <summary>
    ''' Channels are given through Red, Green and Blue (0.3 each) rather than the RedInt, GreenInt
    ''' and BlueInt properties that the other 2D materials in this module set.
    ''' </summary>
    Friend OriginMaterial2D As New Material2D() With {.Red = 0.3,
                                                         .Green = 0.3,
                                                         .Blue = 0.3,
                                                         .Alpha = 0.8,
                                                         .Lighting = LightMode.Unspecified,
                                                         .LineWidth = 1.1,
                                                         .DepthTest = DepthTestMode.Unspecified}
    'Mesh Face Colors
    Private _MeshFaceDefault As Object = New BaseSpecularMaterial() With {.Albedo = Eagle.Color.RGB.FromArgb(1.0 * 200 / 255),
                                                                .Ambient = 0.5,
                                                                .DepthTest = DepthTestMode.Unspecified,
                                                                .Diffuse = 0.5,
                                                                .Emission = 0,
                                                                .Opacity = 1,
                                                                .Shininess = 10,
                                                                .Specular = 0.5}

    ''' <summary>
    ''' Writes one value to the Opacity of the default face material and the first selected face
    ''' material. MeshFaceSelected2 is left as it is. Both fields are typed Object, so these
    ''' assignments are late-bound and resolved at run time against the BaseSpecularMaterial each
    ''' field holds. No copy is made, so the new opacity reaches every caller already holding either
    ''' instance.
    ''' </summary>
    Public Sub SetMeshFaceTransparency(value As Double)
        _MeshFaceDefault.Opacity = value
        _MeshFaceSelected.Opacity = value
    End Sub

    ''' <summary>
    ''' Returns the one shared default face instance. It is typed Object, so callers reach its
    ''' material properties through late binding or a cast.
    ''' </summary>
    Public ReadOnly Property MeshFaceDefault As Object
        Get
            Return _MeshFaceDefault
        End Get
    End Property

    ''' <summary>
    ''' Blue-grey (75, 135, 165) face material with the same lighting values as the default face:
    ''' Shininess 10, where most other materials here use 0.1. Its opacity follows
    ''' SetMeshFaceTransparency.
    ''' </summary>
    Private _MeshFaceSelected As Object = New BaseSpecularMaterial() With {.Albedo = Eagle.Color.RGB.FromArgb(255, 75, 135, 165),
                                                                .Ambient = 0.5,
                                                                .DepthTest = DepthTestMode.Unspecified,
                                                                .Diffuse = 0.5,
                                                                .Emission = 0,
                                                                .Opacity = 1,
                                                                .Shininess = 10,
                                                                .Specular = 0.5}

    Public ReadOnly Property MeshFaceSelected As Object
        Get
            Return _MeshFaceSelected
        End Get
    End Property

    ''' <summary>
    ''' Warm (165, 140, 75) variant that roughly swaps the red and blue of MeshFaceSelected.
    ''' SetMeshFaceTransparency does not touch it, so it keeps Opacity 1 unless changed through the
    ''' returned instance.
    ''' </summary>
    Private _MeshFaceSelected2 As Object = New BaseSpecularMaterial() With {.Albedo = Eagle.Color.RGB.FromArgb(255, 165, 140, 75),
                                                                .Ambient = 0.5,
                                                                .DepthTest = DepthTestMode.Unspecified,
                                                                .Diffuse = 0.5,
                                                                .Emission = 0,
                                                                .Opacity = 1,
                                                                .Shininess = 10,
                                                                .Specular = 0.5}

    Public ReadOnly Property MeshFaceSelected2 As Object
        Get
            Return _MeshFaceSelected2
        End Get
    End Property

    ''' <summary>
    ''' Translucent green region material. The albedo carries alpha 100 and Transparency 0.5 is set
    ''' as well. Depth testing is Enabled, which is true of only four materials here (MeshBox,
    ''' InclusionMesh, ExclusionMesh and YellowSWOOD); the rest use Unspecified.
    ''' </summary>
    Private _InclusionMesh As Object = New BaseSpecularMaterial() With {
    .Albedo = Eagle.Color.RGB.FromArgb(100, 0, 130, 0),
    .Ambient = 0.7,
    .Diffuse = 0.4,
    .Specular = 0.9,
    .Shininess = 0.1,
    .Transparency = 0.5,
    .Emission = 0.3,
    .DepthTest = DepthTestMode.Enabled
}
    ''' <summary>
    ''' Returns the shared instance typed as Object, unlike the 2D partner below, which is exposed
    ''' with its Material2D type.
    ''' </summary>
    Public ReadOnly Property InclusionMesh As Object
        Get
            Return _InclusionMesh
        End Get
    End Property

    ''' <summary>
    ''' Outline partner of InclusionMesh. It repeats the color (0, 130, 0) as separate literals, so
    ''' a color change has to be made in both declarations. It is fully opaque with a 2.1 line
    ''' width.
    ''' </summary>
    Private _InclusionMesh2D As New Material2D() With {.RedInt = 0,
                                                        .GreenInt = 130,
                                                        .BlueInt = 0,
                                                        .Alpha = 1.0,
                                                        .Lighting = LightMode.Unspecified,
                                                        .LineWidth = 2.1,
                                                        .DepthTest = DepthTestMode.Unspecified}

    Public ReadOnly Property InclusionMesh2D As Material2D
        Get
            Return _InclusionMesh2D
        End Get
    End Property


    ''' <summary>
    ''' Red counterpart of InclusionMesh with the same alpha, lighting, transparency and depth
    ''' settings; only the albedo channels (200, 0, 0) differ.
    ''' </summary>
    Private _ExclusionMesh As Object = New BaseSpecularMaterial() With {.Albedo = Eagle.Color.RGB.FromArgb(100, 200, 0, 0),
                                                                .Ambient = 0.7,
                                                                .Diffuse = 0.4,
                                                                .Specular = 0.9,
                                                                .Shininess = 0.1,
                                                                .Transparency = 0.5,
                                                                .Emission = 0.3,
                                                                .DepthTest = DepthTestMode.Enabled}

    Public ReadOnly Property ExclusionMesh As Object
        Get
            Return _ExclusionMesh
        End Get
    End Property

    ''' <summary>
    ''' Outline partner of ExclusionMesh, repeating its 200, 0, 0 as independent literals with the
    ''' same opaque 2.1-wide style as the inclusion outline.
    ''' </summary>
    Private _ExclusionMesh2D As New Material2D() With {.RedInt = 200,
                                                        .GreenInt = 0,
                                                        .BlueInt = 0,
                                                        .Alpha = 1.0,
                                                        .Lighting = LightMode.Unspecified,
                                                        .LineWidth = 2.1,
                                                        .DepthTest = DepthTestMode.Unspecified}

    Public ReadOnly Property ExclusionMesh2D As Material2D
        Get
            Return _ExclusionMesh2D
        End Get
    End Property

    ''' <summary>
    ''' Amber (246, 191, 41) material built exactly like InclusionMesh and ExclusionMesh: alpha 100
    ''' in the albedo, Transparency 0.5, depth testing enabled.
    ''' </summary>
    Private _YellowSWOOD As Object = New BaseSpecularMaterial() With {.Albedo = Eagle.Color.RGB.FromArgb(100, 246, 191, 41),
                                                                .Ambient = 0.7,
                                                                .Diffuse = 0.4,
                                                                .Specular = 0.9,
                                                                .Shininess = 0.1,
                                                                .Transparency = 0.5,
                                                                .Emission = 0.3,
                                                                .DepthTest = DepthTestMode.Enabled}

    Public ReadOnly Property YellowSWOOD As Object
        Get
            Return _YellowSWOOD
        End Get
    End Property

    ''' <summary>
    ''' Outline partner of YellowSWOOD. It repeats 246, 191, 41 as separate literals, so the two
    ''' stay in step only if both declarations are edited together.
    ''' </summary>
    Private _YellowSWOOD2D As New Material2D() With {.RedInt = 246,
                                                        .GreenInt = 191,
                                                        .BlueInt = 41,
                                                        .Alpha = 1.0,
                                                        .Lighting = LightMode.Unspecified,
                                                        .LineWidth = 2.1,
                                                        .DepthTest = DepthTestMode.Unspecified}

    Public ReadOnly Property YellowSWOOD2D As Material2D
        Get
            Return _YellowSWOOD2D
        End Get
    End Property
End Module
End Namespace
