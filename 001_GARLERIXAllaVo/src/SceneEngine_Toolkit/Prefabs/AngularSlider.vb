' Builds a self-contained angular slider: the root renders, keeps a fixed on-screen scale of 2 and
' turns with the view about Z. It holds two children. "Arrowhd" groups a semicircle mesh
' ("Compass") with two reference arrows aimed along X and Y. "Cur" is a draggable arrow whose
' ManipulatorComponent, constrained to X rotation, is set to move a parent (ParentLevel 2) rather
' than only itself. A selection component and a box collider sized to the semicircle's box let the
' whole slider be picked.
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
Namespace SceneEngine_Toolkit.Prefabs
Public Class AngularSlider
    Inherits SceneObject

    Public Sub New()
        Me.CreateComponent(Of Render3D)()


        Dim vsc As ViewScaledComponent = Me.CreateComponent(Of ViewScaledComponent)()

        Dim voc As ViewOrientedComponent = Me.CreateComponent(Of ViewOrientedComponent)()
        ' Both the fixed and the oriented axis are Z, so the slider only turns about its own
        ' normal to face the viewer.
        voc.FixedAxis = Components.ViewOrientedComponent.AxisOriented_e.Z
        voc.OrientedAxis = ViewOrientedComponent.AxisOriented_e.Z
        vsc.FixedScale = 2

        ' Compass carries the semicircle mesh and its own materials, and Arrowhd is its parent.
        ' Parenting the two indicator arrows to Arrowhd as well makes all three share one
        ' transform.
        Dim Compass As New SceneObject
        Dim Arrowhd As New SceneObject

        Dim Cursor As PredefinedMeshComponent = Compass.CreateComponent(Of PredefinedMeshComponent)()
        Cursor.PredefinedMesh = PredefinedMesh_e.SemiCircle2D

        Dim r2 As Render3D = Compass.CreateComponent(Of Render3D)()
        r2.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.DepthTestEnable}
        r2.BaseMaterial2D = New Material2D() With {.Red = 0.3, .Green = 0.3, .Blue = 0.3, .Alpha = 0.8, .Lighting = LightMode.LightEnable, .LineWidth = 1.1, .DepthTest = DepthTestMode.DepthTestEnable}

        Arrowhd.AddChild(Compass)

        Dim za As New Arrow2D_RectangularBase(True)
        Arrowhd.AddChild(za)
        ' Both indicator arrows sit at the same offset of 5 along Z. They differ only in the axis
        ' that Z is rotated onto, X for this one and Y for the next.
        za.Transform.Position += New Eagle.Vect(0, 0, 5)
        za.Transform.Rotate(Eagle.Quaternion.RotationBetween(Eagle.Vect.UnitZ, Eagle.Vect.UnitX))
        za.Material = ColorsMgr.InclusionMesh
        za.Material2D = ColorsMgr.InclusionMesh2D


        Dim za2 As New Arrow2D_RectangularBase(True)
        Arrowhd.AddChild(za2)
        za2.Transform.Position += New Eagle.Vect(0, 0, 5)
        za2.Transform.Rotate(Eagle.Quaternion.RotationBetween(Eagle.Vect.UnitZ, Eagle.Vect.UnitY))
        za2.Material.Albedo = Eagle.Color.RGB.FromHex("FF00FF00")
        za2.Material = ColorsMgr.ExclusionMesh
        za2.Material2D = ColorsMgr.ExclusionMesh2D

        ' Arrowhd gets its own Render3D so the group is drawn.
        Arrowhd.CreateComponent(Of Render3D)()
        Me.AddChild(Arrowhd)


        ' The cursor arrow is a direct child of the root, not of Arrowhd. It sits at 10 along Z,
        ' twice the indicator arrows' offset, and its rotation is driven through the manipulator.
        Dim Cur As New Arrow2D_RectangularBase(True)
        Me.AddChild(Cur)
        Dim mam As ManipulatorComponent = Cur.CreateComponent(Of ManipulatorComponent)()
        mam.ParentLevel = 2
        mam.MoveParent = True
        mam.Constraint = ManipulatorComponent.MovementConstraint_e.X_Rotation
        Cur.Transform.Position += New Eagle.Vect(0, 0, 10)
        Cur.Transform.Rotate(Eagle.Quaternion.RotationBetween(Eagle.Vect.UnitZ, Eagle.Vect.UnitX))
        Cur.Material.Albedo = Eagle.Color.RGB.FromHex("FF0000FF")
        Cur.Material = ColorsMgr.OriginMaterial


        Me.CreateComponent(Of SelectionComponent)()
        ' The collider reuses the semicircle mesh's box, so the pickable area is that mesh's
        ' extent.
        Me.CreateCollider(Of BoxCollider).AABB = Cursor.Box

    End Sub


End Class
End Namespace
