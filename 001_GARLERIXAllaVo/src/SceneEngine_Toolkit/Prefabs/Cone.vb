Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Truncated cone around the Z axis, centred on the origin: RadiusMin at the base (-Height/2)
    ''' and RadiusMax at the top (+Height/2). Either radius may be the larger one, or zero.
    ''' </summary>
    Public Class Cone
        Inherits SceneObject

        ''' <summary>
        ''' The sizes must be set and the mesh component must exist before UpdateCone runs, because
        ''' UpdateCone reads them.
        ''' </summary>
        Public Sub New(height As Double, radiusMin As Double, radiusMax As Double, Optional collidable As Boolean = False)
            Me.Height = height
            Me.RadiusMin = radiusMin
            Me.RadiusMax = radiusMax

            CreateComponent(Of CustomMeshComponent)(0)
            UpdateCone()
            Dim render = CreateComponent(Of Render3D)(0)
            render.BaseMaterial = ColorsMgr.MeshBox
            render.BaseMaterial2D = ColorsMgr.MeshBox2D
            'If collidable is activated: add box collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                Dim collider = CreateCollider(Of BoxCollider)()
                ' The box takes the larger radius, e.g. height 10 with radii 2 and 4 gives ±4 in X
                ' and Y and ±5 in Z.
                Dim r As Double = System.Math.Max(radiusMin, radiusMax)
                collider.AABB = New AxisAlignBox(-r, -r, -height * 0.5, r, r, height * 0.5)
            End If
        End Sub

        Public Property Height As Double
        Public Property RadiusMin As Double
        Public Property RadiusMax As Double

        ''' <summary>
        ''' The half section (axis, top radius, bottom radius) is drawn in the XY plane with the
        ''' axis along X and revolved through 360 degrees about it, as Sphere does with its arc. The
        ''' XForm then turns X into Z. Call this again after changing the sizes; the collider keeps
        ''' its size from construction.
        ''' </summary>
        Public Sub UpdateCone()
            Dim custMesh = GetComponent(Of CustomMeshComponent)(0)
            Dim profil As EFIPLine = New EFIPLineClass()
            Dim ed As ELVENOArrete = New ELVENOArreteClass()
            ed.setDepart(-Height * 0.5, 0, 0)
            ed.setFin(Height * 0.5, 0, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.setFin(Height * 0.5, RadiusMax, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.setFin(-Height * 0.5, RadiusMin, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.setFin(-Height * 0.5, 0, 0)
            profil.AddLast(ed)

            Dim mesh As ELVENOMesh = New ELVENOMeshClass()
            mesh.CreateRevolved(profil, 0.1, 0, 360, False, 1)
            ' Same matrix as Arrow2DFactory: X goes to Z, Y to X and Z to Y.
            mesh.Transform(New Double() {0, 1, 0, 0, 0, 1, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0})
            mesh.UseGLAcceleration = True
            custMesh.CustomMesh = mesh
        End Sub
    End Class
End Namespace
