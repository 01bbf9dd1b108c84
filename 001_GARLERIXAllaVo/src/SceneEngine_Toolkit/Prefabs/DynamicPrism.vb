' Wraps a Prism whose base polygon and height are edited through draggable handles. Base handles
' move in XY; whenever one is added or dragged, their positions in list order become the prism's
' points. A separate handle moves in Z, and its z value becomes the prism height. Each add or drag
' ends by copying the prism's bounding box into the box collider when one exists.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs
    Public Class DynamicPrism
        Inherits SceneObject

        Private m_Prism As Prism
        ''' <summary>
        ''' Base-corner handles in polygon order; the height handle is kept apart in m_heightManip
        ''' so it never becomes a base point.
        ''' </summary>
        Private m_Points As New List(Of ManipulatorComponent)
        Private m_heightManip As ManipulatorComponent
        Public WriteOnly Property BaseMaterial As Material
            Set(value As Material)
                m_Prism.BaseMaterial = value
            End Set
        End Property
        Public WriteOnly Property BaseMaterial2D As Material2D
            Set(value As Material2D)
                m_Prism.BaseMaterial2D = value
            End Set
        End Property
        ''' <summary>
        ''' Builds a fresh closed Pline from the prism's current points on every read.
        ''' </summary>
        Public ReadOnly Property Base As GARLERIX.Eagle.Adapter.ModelGeom.Pline
            Get
                Dim geom As GARLERIX.Eagle.Adapter.ModelGeom.Pline
                geom = New GARLERIX.Eagle.Adapter.ModelGeom.Pline(m_Prism.Points)
                geom.CloseLine()
                Return geom
            End Get
        End Property

        ''' <summary>
        ''' Deactivates the scene object carrying the height handle; base handles stay usable.
        ''' </summary>
        Public Sub DisableHeightManipulator()
            m_heightManip.SceneObjectRef.Active = False
        End Sub


        ''' <summary>
        ''' Creates the base handles in p1, p2, p3 order, then the height handle at (0,0,height).
        ''' That handle is only re-placed relative to a base point once the first corner is dragged.
        ''' </summary>
        Public Sub New(p1 As Vect, p2 As Vect, p3 As Vect, height As Double, Optional collidable As Boolean = False)
            CreateComponent(Of Render3D)()

            m_Prism = New Prism(p1, p2, p3, height, False)
            AddChild(m_Prism)

            Dim o As New Origin2D(True)
            Dim m As ManipulatorComponent
            o.Transform.Position = p1
            o.CreateComponent(Of ViewScaledComponent)()
            m = o.CreateComponent(Of ManipulatorComponent)()
            m.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
            AddHandler m.OnDrag, AddressOf OnManipulatorDrag
            AddChild(o)
            m_Points.Add(m)

            o = New Origin2D(True)
            o.Transform.Position = p2
            o.CreateComponent(Of ViewScaledComponent)()
            m = o.CreateComponent(Of ManipulatorComponent)()
            m.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
            AddHandler m.OnDrag, AddressOf OnManipulatorDrag
            AddChild(o)
            m_Points.Add(m)

            o = New Origin2D(True)
            o.Transform.Position = p3
            o.CreateComponent(Of ViewScaledComponent)()
            m = o.CreateComponent(Of ManipulatorComponent)()
            m.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
            AddHandler m.OnDrag, AddressOf OnManipulatorDrag
            AddChild(o)
            m_Points.Add(m)

            o = New Origin2D(True)
            o.Transform.Position = New Vect(0, 0, height)
            o.CreateComponent(Of ViewScaledComponent)()
            m_heightManip = o.CreateComponent(Of ManipulatorComponent)()
            m_heightManip.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Translation
            AddHandler m_heightManip.OnDrag, AddressOf OnManipulatorDrag
            AddChild(o)

            If collidable Then
                CreateComponent(Of SelectionComponent)()
                Dim c As BoxCollider = CreateCollider(Of BoxCollider)()
                ' The box is the prism's own bounding box with no padding.
                c.AABB = m_Prism.BoundingBox
            End If
        End Sub

        Public Sub AddPoint(point As Vect)
            Dim o As New Origin2D(True)
            Dim m As ManipulatorComponent
            o.Transform.Position = point
            o.CreateComponent(Of ViewScaledComponent)()
            m = o.CreateComponent(Of ManipulatorComponent)()
            m.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
            AddHandler m.OnDrag, AddressOf OnManipulatorDrag
            AddChild(o)
            m_Points.Add(m)
            m_Prism.Points = New List(Of Vect)(m_Points.Select(Function(manip) manip.Transform.Position))
            UpdateCollider()
        End Sub

        ''' <summary>
        ''' Adds a point halfway between the last and the first corner, on the closing edge: last
        ''' (10,0,0) and first (0,0,0) give (5,0,0).
        ''' </summary>
        Public Sub AddPoint()
            AddPoint((m_Points(m_Points.Count - 1).Transform.Position + m_Points(0).Transform.Position) / 2)
        End Sub


        Private Sub OnManipulatorDrag(sender As ManipulatorComponent, e As ManipulatorComponent.ManipulatorEventArgs)
            ' A height drag only changes Height; base points are left as they are.
            If sender Is m_heightManip Then
                m_Prism.Height = sender.Transform.Position.z
            Else
                ' When the first corner moves, the height handle is re-placed by a projection with
                ' Z as the plane normal, using that corner's position and the handle's current
                ' one.
                If sender Is m_Points(0) Then
                    Dim p As Vect
                    Eagle_Toolkit.Intersection.ProjectionPointOnPlane(sender.Transform.Position, Vect.UnitZ, m_heightManip.Transform.Position, p)
                    m_heightManip.Transform.Position = p
                End If
                m_Prism.Points = New List(Of Vect)(m_Points.Select(Function(manip) manip.Transform.Position))
            End If
            ' Runs for both kinds of drag, since each can change the bounding box.
            UpdateCollider()
        End Sub

        Public Sub UpdateCollider()
            Dim collider As BoxCollider = GetCollider()
            If collider IsNot Nothing Then
                collider.AABB = m_Prism.BoundingBox
            End If
        End Sub

    End Class
End Namespace
