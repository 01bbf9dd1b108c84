Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Cylinder of Radius around the Z axis, centred on the origin: the base is at -Height/2 and
    ''' the top at +Height/2.
    ''' </summary>
    Public Class Cylinder
        Inherits SceneObject

        ''' <summary>
        ''' Height and Radius must be set and the mesh component must exist before UpdateCylinder
        ''' runs, because UpdateCylinder reads them.
        ''' </summary>
        Public Sub New(height As Double, radius As Double, Optional collidable As Boolean = False)
            Me.Height = height
            Me.Radius = radius

            CreateComponent(Of CustomMeshComponent)(0)
            UpdateCylinder()
            Dim render = CreateComponent(Of Render3D)(0)
            render.BaseMaterial = ColorsMgr.MeshBox
            render.BaseMaterial2D = ColorsMgr.MeshBox2D
            'If collidable is activated: add box collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                Dim collider = CreateCollider(Of BoxCollider)()
                collider.AABB = New AxisAlignBox(-radius, -radius, -height * 0.5, radius, radius, height * 0.5)
            End If
        End Sub

        Public Property Height As Double
        Public Property Radius As Double

        ''' <summary>
        ''' Assigning Nothing is ignored, so the current material stays in place.
        ''' </summary>
        Public Property BaseMaterial As Material
            Get
                Return GetComponent(Of Render3D)(0).BaseMaterial
            End Get
            Set(value As Material)
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Assigning Nothing is ignored, so the current 2D material stays in place.
        ''' </summary>
        Public Property BaseMaterial2D As Material2D
            Get
                Return GetComponent(Of Render3D)(0).BaseMaterial2D
            End Get
            Set(value As Material2D)
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial2D = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The circle of Radius is drawn as two half arcs centred on the origin, from (Radius, 0)
        ''' to (-Radius, 0) and back, then extruded over Height. Call this again after changing
        ''' Height or Radius; the collider keeps its size from construction.
        ''' </summary>
        Public Sub UpdateCylinder()
            Dim custMesh = GetComponent(Of CustomMeshComponent)(0)
            Dim profil As EFIPLine = New EFIPLineClass()
            Dim ed As ELVENOArrete = New ELVENOArreteClass()
            ed.ChangeType(1)
            CType(ed.Detail_Interface, IEFIArc).setCentre(0, 0, 0)
            ed.setDepart(Radius, 0, 0)
            ed.setFin(-Radius, 0, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.ChangeType(1)
            CType(ed.Detail_Interface, IEFIArc).setCentre(0, 0, 0)
            ed.setFin(Radius, 0, 0)
            profil.AddLast(ed)
            Dim profiles As Collection = New Collection()
            profiles.Add(profil)

            Dim mesh As ELVENOMesh = New ELVENOMeshClass()
            mesh.CreateExtruded(profiles, Height, 0.1, 1)
            ' Same layout as Stadium: only m(11) = -Height * 0.5 moves the extrusion onto the
            ' origin.
            Dim m(15) As Double
            m(0) = 1
            m(4) = 1
            m(8) = 1
            m(11) = -Height * 0.5
            m(12) = 1
            mesh.Transform(m)
            mesh.UseGLAcceleration = True
            custMesh.CustomMesh = mesh
        End Sub
    End Class
End Namespace
