' Builds a sphere of a given radius by revolving a closed profile, made from a half-circle arc,
' through 0 to 360 degrees. Materials come from ColorsMgr, and an optional cube collider has
' half-size radius. The constructor stores Radius and creates the CustomMeshComponent before
' calling UpdateSphere, which needs that component.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.Eagle.Adapter.ModelGeom
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    Public Class Sphere
        Inherits SceneObject

        Public Sub New(radius As Double, Optional collidable As Boolean = False)
            Me.Radius = radius

            CreateComponent(Of CustomMeshComponent)(0)
            UpdateSphere()
            Dim render = CreateComponent(Of Render3D)(0)
            render.BaseMaterial = ColorsMgr.MeshBox
            render.BaseMaterial2D = ColorsMgr.MeshBox2D
            'If collidable is activated: add box collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                Dim collider = CreateCollider(Of BoxCollider)()
                collider.AABB = New AxisAlignBox(-radius, -radius, -radius, radius, radius, radius)
            End If
        End Sub

        ''' <summary>
        ''' Changing Radius rebuilds nothing by itself. Call UpdateSphere afterwards; the collider
        ''' keeps its constructor size.
        ''' </summary>
        Public Property Radius As Double

        Public Sub UpdateSphere()
            Dim custMesh = GetComponent(Of CustomMeshComponent)(0)
            Dim OPline As Pline = New Pline()
            OPline.FirstLine(New Vect(-Radius, 0, 0), New Vect(Radius, 0, 0))
            ' The single line from (−R,0,0) to (R,0,0) is turned into an arc centred at the origin
            ' with normal Z, and the profile is then closed.
            Dim arc As IEFIArc = OPline.getLast().ToArc()
            arc.setCentre(0, 0, 0)
            arc.setNormale(0, 0, 1)
            OPline.CloseLine()
            Dim mesh As ELVENOMesh = New ELVENOMeshClass()
            mesh.CreateRevolved(OPline, 0.1, 0, 360, False, 1)
            mesh.UseGLAcceleration = True
            custMesh.CustomMesh = mesh
        End Sub
    End Class
End Namespace
