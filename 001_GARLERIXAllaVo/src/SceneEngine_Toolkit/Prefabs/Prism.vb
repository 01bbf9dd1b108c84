Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Prism over the closed outline through Points, extruded along Z by Height from the plane of
    ''' the points. A negative Height extrudes downwards.
    ''' </summary>
    Public Class Prism
        Inherits SceneObject

        Private m_Points As List(Of Vect)
        Private m_Height As Double

        ''' <summary>
        ''' The three points are the first base outline; more can be given through Points.
        ''' </summary>
        Public Sub New(p1 As Vect, p2 As Vect, p3 As Vect, height As Double, Optional collidable As Boolean = False)
            m_Points = New List(Of Vect) From {p1, p2, p3}
            m_Height = height

            CreateComponent(Of CustomMeshComponent)(0)
            UpdateMesh()
            Dim render = CreateComponent(Of Render3D)(0)
            render.BaseMaterial = ColorsMgr.MeshBox
            render.BaseMaterial2D = ColorsMgr.MeshBox2D
            'If collidable is activated: add box collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                Dim collider = CreateCollider(Of BoxCollider)()
                collider.AABB = BoundingBox
            End If
        End Sub

        ''' <summary>
        ''' Assigning a new list rebuilds the mesh. Changing the list in place does not.
        ''' </summary>
        Public Property Points As List(Of Vect)
            Get
                Return m_Points
            End Get
            Set(value As List(Of Vect))
                m_Points = value
                UpdateMesh()
            End Set
        End Property

        ''' <summary>
        ''' Assigning rebuilds the mesh.
        ''' </summary>
        Public Property Height As Double
            Get
                Return m_Height
            End Get
            Set(value As Double)
                m_Height = value
                UpdateMesh()
            End Set
        End Property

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
        ''' Box holding the base points and the same points moved by Height along Z, e.g. (0,0,0),
        ''' (10,0,0), (0,5,0) with height 3 give (0,0,0) to (10,5,3).
        ''' </summary>
        Public ReadOnly Property BoundingBox As AxisAlignBox
            Get
                Dim bbox As New AxisAlignBox(m_Points(0).x, m_Points(0).y, m_Points(0).z, m_Points(0).x, m_Points(0).y, m_Points(0).z)
                For Each pt In m_Points
                    bbox = bbox.Add(pt)
                    bbox = bbox.Add(pt + New Vect(0, 0, m_Height))
                Next
                Return bbox
            End Get
        End Property

        ''' <summary>
        ''' Only the first edge gets a start point; the last edge goes back to the first point to
        ''' close the outline.
        ''' </summary>
        Private Sub UpdateMesh()
            Dim custMesh = GetComponent(Of CustomMeshComponent)(0)
            Dim profil As EFIPLine = New EFIPLineClass()
            Dim ed As ELVENOArrete = New ELVENOArreteClass()
            ed.setDepart(m_Points(0).x, m_Points(0).y, m_Points(0).z)
            ed.setFin(m_Points(1).x, m_Points(1).y, m_Points(1).z)
            profil.AddLast(ed)
            For i = 2 To m_Points.Count - 1
                ed = New ELVENOArreteClass()
                ed.setFin(m_Points(i).x, m_Points(i).y, m_Points(i).z)
                profil.AddLast(ed)
            Next
            ed = New ELVENOArreteClass()
            ed.setFin(m_Points(0).x, m_Points(0).y, m_Points(0).z)
            profil.AddLast(ed)
            Dim profiles As Collection = New Collection()
            profiles.Add(profil)

            Dim mesh As ELVENOMesh = New ELVENOMeshClass()
            mesh.CreateExtruded(profiles, m_Height, 0.1, 1)
            mesh.UseGLAcceleration = True
            custMesh.CustomMesh = mesh
        End Sub
    End Class
End Namespace
