' Holds a Polyline whose vertices are set through draggable handles, one per point, appended in
' order by AddPoint. Each add or drag rebuilds the whole vertex list from the handles' current
' positions, then refreshes the optional box collider from the polyline's bounding box.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs
    Public Class DynamicPolyline
        Inherits SceneObject

        Private m_PLine As Polyline
        ''' <summary>
        ''' One handle per vertex; list order is vertex order.
        ''' </summary>
        Private m_Points As New List(Of ManipulatorComponent)

        Public Property Material As Material2D
            Get
                Return m_PLine.GetComponent(Of Render3D)().BaseMaterial2D
            End Get
            Set(value As Material2D)
                If value IsNot Nothing Then
                    m_PLine.GetComponent(Of Render3D)().BaseMaterial2D = value
                End If
            End Set
        End Property

        Public Property Closed As Boolean
            Get
                Return m_PLine.Closed
            End Get
            Set(value As Boolean)
                m_PLine.Closed = value
            End Set
        End Property

        ''' <summary>
        ''' Starts with no points; when collidable, the collider's box is first set by the first
        ''' AddPoint.
        ''' </summary>
        Public Sub New(Optional collidable As Boolean = False)
            CreateComponent(Of Render3D)()

            m_PLine = New Polyline(False)
            AddChild(m_PLine)

            If collidable Then
                CreateComponent(Of SelectionComponent)
                CreateCollider(Of BoxCollider)()
            End If
        End Sub

        ''' <summary>
        ''' New handles move only in XY and keep a view-scaled size; the vertex list is replaced
        ''' rather than appended to, so it mirrors m_Points.
        ''' </summary>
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
            m_PLine.Points = New List(Of Vect)(m_Points.Select(Function(manip) manip.Transform.Position))
            UpdateCollider()
        End Sub

        ''' <summary>
        ''' Reads every handle's transform rather than the event position, so all vertices are
        ''' re-synced whichever handle moved.
        ''' </summary>
        Private Sub OnManipulatorDrag(sender As ManipulatorComponent, e As ManipulatorComponent.ManipulatorEventArgs)
            m_PLine.Points = New List(Of Vect)(m_Points.Select(Function(manip) manip.Transform.Position))
            UpdateCollider()
        End Sub

        ''' <summary>
        ''' Copies the bounding box unpadded; does nothing when built without a collider.
        ''' </summary>
        Public Sub UpdateCollider()
            Dim collider As BoxCollider = GetCollider()
            If collider IsNot Nothing Then
                collider.AABB = m_PLine.BoundingBox
            End If
        End Sub

    End Class
End Namespace
