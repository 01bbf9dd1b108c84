' Lets the user sketch a 2D shape point by point on a plane. The constructor moves the object to
' the origin and rotates local Z onto the normal. Every point is a child Origin2D carrying a
' ManipulatorComponent, and each drag of one triggers UpdateShape. The caller calls
' SetManipulatorPosition while the pointer moves, then AddPoint to fix the active point. AddPoint
' either marks the shape Completed, based on the point count and shape, or adds a new active
' point, sometimes constrained to an axis. RemoveLastPoint steps back one point. m_manipulators
' lists the points in placement order and Points reads from it.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs


Partial Public Class Dynamic2DSketch
    Inherits SceneObject

    ''' <summary>
    ''' Holds a distance captured when slot, three-point rectangle and arc-slot shapes complete. It
    ''' stays 0 for the other shapes.
    ''' </summary>
    Private m_d As Double = 0.0
    Private _Completed As Boolean = False
    Private m_manipulators As New List(Of ManipulatorComponent)

    Public Enum SketchShape_e As Integer
        RectangleCorner
        RectangleCenter
        Rectangle3PtCorner
        Rectangle3PtCenter
        Parallelogram
        Circle
        CirclePerimeter
        SlotStraight
        SlotStraightCenterpoint
        SlotArc3Pt
        SlotArcCenterpoint
        Polyline
    End Enum
    Public Sub New(ByVal origin As Eagle.Vect, ByVal normal As Eagle.Vect, ByVal shape As SketchShape_e, Optional ByVal collidable As Boolean = False)
        Me.Transform.Position = origin
        Me.Transform.Rotate(Eagle.Quaternion.RotationBetween(Eagle.Vect.UnitZ, normal))
        SketchShape = shape
        Dim ren As Render3D = Me.CreateComponent(Of Render3D)()
        ren.BaseMaterial = ColorsMgr.MeshBox
        ren.BaseMaterial2D = ColorsMgr.DynamicMesh2D
        Me.CreateComponent(Of IGLDrawComponent)().DrawMode = IGLDrawComponent.DrawModeValue.DrawNoVertices
        Dim sceneObj As New Origin2D(True)
        sceneObj.CreateComponent(Of ViewScaledComponent)()
        ' The first point exists from construction and moves freely in the sketch plane.
        m_ActiveManipulator = sceneObj.CreateComponent(Of ManipulatorComponent)
        m_ActiveManipulator.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
        AddHandler m_ActiveManipulator.OnDrag, AddressOf OnManipulatorDrag
        m_manipulators.Add(m_ActiveManipulator)
        Me.AddChild(sceneObj)


        ' When collidable, the collider copies the first point's bounding box.
        If collidable = True Then
            Me.CreateComponent(Of SelectionComponent)
            Me.CreateCollider(Of BoxCollider).AABB = sceneObj.GetCollider.BoundingBox
        End If
    End Sub

    Private Sub OnManipulatorDrag(sender As ManipulatorComponent, e As ManipulatorComponent.ManipulatorEventArgs)
        UpdateShape()
    End Sub

    Public Sub New(ByVal plane As Eagle.Plane, ByVal shape As SketchShape_e)
        Me.New(plane.origin, plane.normal, shape)
    End Sub

    Public Property Completed As Boolean
        Get
            Return _Completed
        End Get
        Set
            _Completed = Value

        End Set
    End Property

    ''' <summary>
    ''' Call this repeatedly while the pointer moves. The first call starts a drag, and later calls
    ''' update the drag position.
    ''' </summary>
    Public Sub SetManipulatorPosition()
        If Not m_ActiveManipulator Is Nothing Then
            If m_ActiveManipulator.InDrag = True Then
                m_ActiveManipulator.SetDragPosition()
            Else
                m_ActiveManipulator.StartDrag(False)
            End If
        End If
    End Sub
    'Add a new point to the scene
    Public Sub AddPoint()

        ' The active point is released first, so the positions read below are final.
        m_ActiveManipulator.EndDrag()

        ' The count includes the point just released. For example, RectangleCorner with its second
        ' corner placed gives 2 and completes. Polyline matches no case, so each call adds another
        ' point.
        If m_manipulators.Count = 2 Then
            Select Case SketchShape
                Case SketchShape_e.Circle, SketchShape_e.RectangleCorner, SketchShape_e.RectangleCenter
                    Completed = True

                    UpdateShape()
                    Exit Sub
            End Select
        ElseIf m_manipulators.Count = 3 Then
            Select Case SketchShape
                Case SketchShape_e.CirclePerimeter, SketchShape_e.Parallelogram
                    Completed = True
                    UpdateShape()
                    Exit Sub
                Case SketchShape_e.SlotStraight, SketchShape_e.SlotStraightCenterpoint, SketchShape_e.Rectangle3PtCenter, SketchShape_e.Rectangle3PtCorner
                    ' Points(2) was confined to the axis set further down at count 3, so this is
                    ' its offset from Points(1) along that axis.
                    m_d = Points(1).Distance(Points(2))
                    Completed = True
                    UpdateShape()
                    Exit Sub
            End Select
        ElseIf m_manipulators.Count = 4 Then
            Select Case SketchShape
                Case SketchShape_e.SlotArc3Pt
                    m_d = Points(1).Distance(Points(3))
                    Completed = True
                    UpdateShape()
                    Exit Sub
                Case SketchShape_e.SlotArcCenterpoint
                    m_d = Points(2).Distance(Points(3))
                    Completed = True
                    UpdateShape()
                    Exit Sub
            End Select
        End If

        ' The new point starts on top of the one just placed, so it appears under the cursor, and
        ' it then becomes the active point.
        Dim sceneObj As New Origin2D(True)
        sceneObj.CreateComponent(Of ViewScaledComponent)()
        sceneObj.Transform.Position = m_ActiveManipulator.SceneObjectRef.Transform.Position
        m_ActiveManipulator = sceneObj.CreateComponent(Of ManipulatorComponent)
        m_ActiveManipulator.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
        AddHandler m_ActiveManipulator.OnDrag, AddressOf OnManipulatorDrag
        m_manipulators.Add(m_ActiveManipulator)
        Me.AddChild(sceneObj)
        If m_manipulators.Count = 3 Then
            Select Case SketchShape
                Case SketchShape_e.SlotStraight, SketchShape_e.SlotStraightCenterpoint, SketchShape_e.Rectangle3PtCorner, SketchShape_e.Rectangle3PtCenter
                    ' The third point of these shapes slides along (P0 - P1) x Z, which is
                    ' perpendicular to the first segment within the plane. For example, P0 (0,0,0)
                    ' and P1 (4,0,0) give (-4,0,0) x (0,0,1) = (0,4,0), the Y axis.
                    m_ActiveManipulator.SceneObjectRef.GetComponent(Of ManipulatorComponent).Constraint = ManipulatorComponent.MovementConstraint_e.CustomAxe_Translation
                    m_ActiveManipulator.SceneObjectRef.GetComponent(Of ManipulatorComponent).CustomConstraint = (Points(0) - Points(1)).CrossProduct(Vect.UnitZ)
            End Select
        ElseIf m_manipulators.Count = 4 Then
            Select Case SketchShape


                Case SketchShape_e.SlotArc3Pt
                    m_ActiveManipulator.SceneObjectRef.GetComponent(Of ManipulatorComponent).Constraint = ManipulatorComponent.MovementConstraint_e.CustomAxe_Translation
                    ' For SlotArc3Pt, the fourth point slides along the line from Points(1) toward
                    ' the circle through the first three points. It starts at Points(1).
                    Dim Circlecenter As Vect = GetCenterCircle(Points(0), Points(1), Points(2))
                    m_ActiveManipulator.SceneObjectRef.GetComponent(Of ManipulatorComponent).CustomConstraint = Circlecenter - Points(1)
                    sceneObj.Transform.Position = Points(1)
                Case SketchShape_e.SlotArcCenterpoint
                    m_ActiveManipulator.SceneObjectRef.GetComponent(Of ManipulatorComponent).Constraint = ManipulatorComponent.MovementConstraint_e.CustomAxe_Translation
                    ' For SlotArcCenterpoint, the fourth point slides parallel to Points(0) -
                    ' Points(2).
                    m_ActiveManipulator.SceneObjectRef.GetComponent(Of ManipulatorComponent).CustomConstraint = Points(0) - Points(2)

            End Select
        End If

    End Sub
    ''' <summary>
    ''' At least one point always remains. The previous point becomes active again and gets back
    ''' free XY movement, since it may have been axis-constrained. Its drag restarts and the shape
    ''' is redrawn.
    ''' </summary>
    Public Sub RemoveLastPoint()
        If m_manipulators.Count > 1 Then
            m_manipulators.RemoveAt(m_manipulators.Count - 1)
            ' The last child is taken as the last point's scene object.
            Dim s As SceneObject = Me.Children(Me.Children.Count - 1)
            Me.RemoveChild(s, True)
            s.Dispose()
            s = Nothing
            m_ActiveManipulator = m_manipulators.Last
            m_ActiveManipulator.SceneObjectRef.GetComponent(Of ManipulatorComponent).Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
            m_ActiveManipulator.StartDrag(False)
            UpdateShape()
        End If
    End Sub
    Private Function Points(ByVal index As Integer) As Eagle.Vect
        Return m_manipulators(index).Transform.Position
    End Function
    ''' <summary>
    ''' Only x and y are used and the result has z 0. Collinear points make both denominators zero.
    ''' </summary>
    Private Function GetCenterCircle(ByVal pt1 As Vect, ByVal pt2 As Vect, ByVal pt3 As Vect) As Vect
        Dim sx = ((pt1.x * pt1.x - pt3.x * pt3.x) * (pt1.x - pt2.x) + (pt1.y * pt1.y - pt3.y * pt3.y) * (pt1.x - pt2.x) + (pt2.x * pt2.x - pt1.x * pt1.x) * (pt1.x - pt3.x) + (pt2.y * pt2.y - pt1.y * pt1.y) * (pt1.x - pt3.x)) / (2.0 * ((pt3.y - pt1.y) * (pt1.x - pt2.x) - (pt2.y - pt1.y) * (pt1.x - pt3.x)))
        Dim sy = ((pt1.x * pt1.x - pt3.x * pt3.x) * (pt1.y - pt2.y) + (pt1.y * pt1.y - pt3.y * pt3.y) * (pt1.y - pt2.y) + (pt2.x * pt2.x - pt1.x * pt1.x) * (pt1.y - pt3.y) + (pt2.y * pt2.y - pt1.y * pt1.y) * (pt1.y - pt3.y)) / (2.0 * ((pt3.x - pt1.x) * (pt1.y - pt2.y) - (pt2.x - pt1.x) * (pt1.y - pt3.y)))
        Return New Eagle.Vect(-sy, -sx, 0)
    End Function


    ''' <summary>
    ''' The constructor always overwrites this default.
    ''' </summary>
    Public Property SketchShape As SketchShape_e = SketchShape_e.Circle

    Private m_Plane As Eagle.Plane
    Private m_ActiveManipulator As ManipulatorComponent
End Class
End Namespace
