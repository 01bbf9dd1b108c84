Imports GARLERIX.AllaVo.SceneEngine_Toolkit
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Colliders
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Enums
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.SceneView
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine

Public Class ComponentsTests

    ''' <summary>
    ''' Every ray in these tests points straight down along -Z from z = 5, so a hit on a flat shape
    ''' lying at z = 0 always reports a travel of 5.
    ''' </summary>
    Private Shared ReadOnly Down As New Vect(0, 0, -1)

    ''' <summary>
    ''' Casts a downward ray from (x, y, 5) and returns only whether the collider is hit; the travel
    ''' distance is thrown away.
    ''' </summary>
    Private Shared Function Hits(collider As Collider, x As Double, y As Double) As Boolean
        Dim travel As Double
        Return collider.IsColliding(New Ray With {.origin = New Vect(x, y, 5), .direction = Down}, travel)
    End Function

    <Fact>
    Public Sub Colliders_TestRaysAgainstTheirShapes()
        ' One SceneObject carries several colliders, and each one is tested on its own through its
        ' IsColliding.
        Dim so As New SceneObject
        Dim disc = so.CreateCollider(Of Circle2DCollider)()
        disc.Init(2)
        ' With radius 2, the centre (0,0) hits and the rim point (0,2) also counts as a hit, while
        ' (1.5,1.5) lies about 2.12 from the centre and misses.
        Assert.Equal({True, True, False}, {Hits(disc, 0, 0), Hits(disc, 0, 2), Hits(disc, 1.5, 1.5)})
        Dim ring = so.CreateCollider(Of QuadrantAnnulus2DCollider)()
        ring.Init(1, 2)
        ' With radii 1 and 2, (0.5,0) falls in the hole and (2,1) lies about 2.24 out, so both
        ' miss. (1,1) and (-1,1) are both about 1.41 out, but only the one with positive X hits.
        Assert.Equal({False, True, False, False}, {Hits(ring, 0.5, 0), Hits(ring, 1, 1), Hits(ring, -1, 1), Hits(ring, 2, 1)})
        ' This rectangle is built directly and is not attached to the scene object. Its hits at
        ' (-2,1) and (1.9,-0.9) show that Init(4, 2) spans x -2..2 and y -1..1, with the edges
        ' included.
        Dim rect As New AxisAlignRectangle2DCollider(0, 0, 0, 0)
        rect.Init(4, 2)
        Assert.Equal({True, True, False}, {Hits(rect, -2, 1), Hits(rect, 1.9, -0.9), Hits(rect, 0, 1.1)})
        Dim triangle = so.CreateCollider(Of Triangle2DCollider)()
        ' On the hypotenuse x + y = 4, (2,2) still hits, while (3,2) has a sum of 5 and falls
        ' outside.
        triangle.Init(New Vect(0, 0, 0), New Vect(4, 0, 0), New Vect(0, 4, 0))
        Assert.Equal({True, True, False}, {Hits(triangle, 1, 1), Hits(triangle, 2, 2), Hits(triangle, 3, 2)})
        ' The box spans y 0 to 4, the height of the third vertex.
        Assert.Equal(4, triangle.BoundingBox.YLength)
        ' A polyline is picked within 0.0008 of one of its segments, a straight one or past its ends too.
        Dim line As New Prefabs.Polyline(True) With {.Points = New List(Of Vect) From {New Vect(0, 0, 0), New Vect(4, 0, 0), New Vect(4, 4, 0)}}
        Dim travel As Double
        ' The ray lands 0.0005 from the vertical segment x = 4, which is inside the 0.0008
        ' tolerance.
        Assert.True(line.GetCollider().IsColliding(New Ray With {.origin = New Vect(3.9995, 2, 5), .direction = Down}, travel))
        ' Compared to 2 decimal places.
        Assert.Equal(5, travel, 2)
        ' (2,0.0007) lies within tolerance of the first segment and (2,0.001) lies just beyond it.
        ' (2,2) misses because Closed is left False: a closing segment from (4,4) to (0,0) would
        ' pass right through it.
        Assert.Equal({True, False, False}, {Hits(line.GetCollider(), 2, 0.0007), Hits(line.GetCollider(), 2, 0.001), Hits(line.GetCollider(), 2, 2)})
        Dim straight As New Prefabs.Polyline(True) With {.Points = New List(Of Vect) From {New Vect(0, 0, 0), New Vect(4, 0, 0)}}
        ' (2,-0.0007) is below the segment and (4.0007,0) is 0.0007 past its end point, and both
        ' still hit.
        Assert.Equal({True, True}, {Hits(straight.GetCollider(), 2, -0.0007), Hits(straight.GetCollider(), 4.0007, 0)})
        ' A mesh is picked by its box, here the 10 x 10 square at z = 0.
        Dim square As New SceneObject
        ' The mesh is assigned to the component before the collider is created and initialised.
        square.CreateComponent(Of CustomMeshComponent)().CustomMesh = MeshTests.TwoFaceSquare()
        Dim mesh = square.CreateCollider(Of MeshCollider)()
        mesh.Init()
        ' (3,7) lies inside the 10 x 10 square, so the ray hits after travelling 5.
        Assert.True(mesh.IsColliding(New Ray With {.origin = New Vect(3, 7, 5), .direction = Down}, travel))
        Assert.Equal(5, travel, 2)
        ' A ray coming down from z 5 travels 5 to each flat shape at z 0.
        Dim annulus = so.CreateCollider(Of Annulus2DCollider)()
        annulus.Init(1, 2)
        Dim quadrant = so.CreateCollider(Of Quadrant2DCollider)()
        quadrant.Init(2)
        ' (1,1) is about 1.41 from the origin and lies in the first quadrant. That point is inside
        ' the disc and the quadrant of radius 2, inside both rings of radii 1..2, inside the
        ' rectangle and inside the triangle.
        For Each flat In New Collider() {disc, ring, rect, triangle, annulus, quadrant}
            ' travel is reset before each test so that a value left by the previous shape cannot
            ' satisfy the assertion.
            travel = 0
            Assert.True(flat.IsColliding(New Ray With {.origin = New Vect(1, 1, 5), .direction = Down}, travel))
            Assert.Equal(5, travel, 6)
        Next
    End Sub

    <Fact>
    Public Sub ManipulatorComponent_DragsAlongItsParentsXAxis()
        ' The parent is turned a quarter about Z, so its X axis is the scene's Y.
        Dim view As New SceneView
        Dim parent As New SceneObject
        ' The handle's local (1,0,0) sits at scene (10,1,0) once the parent has turned.
        parent.Transform.Position = New Vect(10, 0, 0)
        parent.Transform.Rotate(Quaternion.RotationBetween(Vect.UnitX, Vect.UnitY))
        Dim handle As New SceneObject
        handle.Transform.Position = New Vect(1, 0, 0)
        parent.AddChild(handle)
        view.Scene.Add(parent, False)
        Dim manipulator = handle.CreateComponent(Of ManipulatorComponent)()
        manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.X_Translation
        Dim dragged As Vect
        AddHandler manipulator.OnDrag, Sub(s, e) dragged = e.Position

        view.Scene.Ray = New Ray With {.origin = New Vect(12, 4, 5), .direction = Down}
        ' The drag starts from a grab point on scene y = 4, which is measured along the constraint
        ' axis.
        manipulator.StartDrag()
        Assert.True(manipulator.InDrag)
        ' The cursor moves 2 along the scene's Y and 3 along X: only the 2 along the axis count.
        view.Scene.Ray = New Ray With {.origin = New Vect(15, 6, 5), .direction = Down}
        manipulator.SetDragPosition()
        ' The position is read in the parent's frame: local X grows from 1 to 3 for the cursor's
        ' move of 2 along scene Y.
        Assert.True(handle.Transform.Position.Distance(New Vect(3, 0, 0)) < 0.000001, handle.Transform.Position.ToString())
        ' OnDrag receives the same new local position that the handle ends up with.
        Assert.Equal(handle.Transform.Position, dragged)
        ' A handler that cancels the movement keeps the handle where it was.
        AddHandler manipulator.OnDrag, Sub(s, e) e.CancelMovement = True
        view.Scene.Ray = New Ray With {.origin = New Vect(15, 9, 5), .direction = Down}
        manipulator.SetDragPosition()
        Assert.True(handle.Transform.Position.Distance(New Vect(3, 0, 0)) < 0.000001, handle.Transform.Position.ToString())
        ' EndDrag clears InDrag.
        manipulator.EndDrag()
        Assert.False(manipulator.InDrag)
    End Sub

    <Fact>
    Public Sub ManipulatorComponent_TurnsItsParentUnderARotation()
        Dim view As New SceneView
        Dim parent As New SceneObject
        Dim handle As New SceneObject
        handle.Transform.Position = New Vect(5, 0, 0)
        parent.AddChild(handle)
        view.Scene.Add(parent, False)
        Dim manipulator = handle.CreateComponent(Of ManipulatorComponent)()
        manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Rotation
        ' With MoveParent set, the turn is applied to the parent, and the handle travels with it.
        manipulator.MoveParent = True

        view.Scene.Ray = New Ray With {.origin = New Vect(5, 0, 5), .direction = Down}
        manipulator.StartDrag()
        ' A quarter turn of the cursor about the parent's origin turns the parent a quarter.
        view.Scene.Ray = New Ray With {.origin = New Vect(0, 2, 5), .direction = Down}
        ' The angle is measured about the parent's origin from the grab at (5,0) to the cursor at
        ' (0,2), which is 90 degrees. The differing distances, 5 and 2, do not matter.
        manipulator.SetDragPosition()
        Assert.True(parent.Transform.X.Distance(Vect.UnitY) < 0.000001)
        ' The handle's local (5,0,0) turned a quarter lands at scene (0,5,0).
        Assert.True(TransformHelp.TransformPointFromSceneObjectToScene(New Vect(), handle).Distance(New Vect(0, 5, 0)) < 0.000001)
        ' Again from the start rotation, not on top of the last one.
        manipulator.SetDragPosition()
        Assert.True(parent.Transform.X.Distance(Vect.UnitY) < 0.000001)

        manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.None
        view.Scene.Ray = New Ray With {.origin = New Vect(-3, 0, 5), .direction = Down}
        ' Under the None constraint the parent does not turn, so its X stays on scene Y.
        manipulator.SetDragPosition()
        Assert.True(parent.Transform.X.Distance(Vect.UnitY) < 0.000001)

        ' About a custom axis, here Z, the cursor a quarter the other way turns the parent back a quarter.
        manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.Custom_Rotation
        manipulator.CustomConstraint = Vect.UnitZ
        view.Scene.Ray = New Ray With {.origin = New Vect(0, -2, 5), .direction = Down}
        manipulator.SetDragPosition()
        ' Measured from the start grab at (5,0), the cursor at (0,-2) is a quarter clockwise away,
        ' so X goes from UnitX to (0,-1,0).
        Assert.True(parent.Transform.X.Distance(New Vect(0, -1, 0)) < 0.000001, parent.Transform.X.ToString())
    End Sub

    <Fact>
    Public Sub ManipulatorComponent_TurnsAHandleWithoutParentAboutItsOwnOrigin()
        Dim view As New SceneView
        Dim handle As New SceneObject
        handle.Transform.Position = New Vect(10, 0, 0)
        view.Scene.Add(handle, False)
        Dim manipulator = handle.CreateComponent(Of ManipulatorComponent)()
        manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Rotation

        ' Grabbed 5 along Y from its origin, then dragged 5 along -X from it: a quarter turn.
        view.Scene.Ray = New Ray With {.origin = New Vect(10, 5, 5), .direction = Down}
        manipulator.StartDrag()
        view.Scene.Ray = New Ray With {.origin = New Vect(5, 0, 5), .direction = Down}
        manipulator.SetDragPosition()
        ' Going from +Y to -X about the handle's own origin at (10,0,0) is a quarter
        ' counter-clockwise about Z, so its X axis turns onto scene Y.
        Assert.True(handle.Transform.X.Distance(Vect.UnitY) < 0.000001, handle.Transform.X.ToString())
    End Sub

    <Fact>
    Public Sub ViewComponents_UpdateOnEachDraw()
        Dim view As New SceneView
        Dim root As New SceneObject
        root.CreateComponent(Of ViewScaledComponent)()
        root.CreateComponent(Of ViewDepthTestComponent)()
        Dim near As New SceneObject, far As New SceneObject
        near.Transform.Position = New Vect(0, 0, 2)
        far.Transform.Position = New Vect(0, 0, 5)
        root.AddChild(near)
        root.AddChild(far)
        ' Two markers are made with the same materials: one judged against its X axis and one
        ' against its Z axis.
        For Each axis In {ViewTransparencyComponent.ViewTransparencyReference_e.AxisX, ViewTransparencyComponent.ViewTransparencyReference_e.AxisZ}
            Dim marker As New SceneObject
            Dim render = marker.CreateComponent(Of Render3D)()
            render.BaseMaterial = New BaseSpecularMaterial With {.Transparency = 0.2}
            render.BaseMaterial2D = New Material2D With {.Alpha = 1}
            marker.CreateComponent(Of ViewTransparencyComponent)().Reference = axis
            view.Scene.Add(marker, False)
        Next
        view.Scene.Add(root, False)
        Dim oriented As New SceneObject
        oriented.CreateComponent(Of ViewOrientedComponent)()
        oriented.CreateComponent(Of ViewPositionnedComponent)().InitialPosition = New Vect(2, 3, 0)
        view.Scene.Add(oriented, False)
        Dim facing As New SceneObject
        Dim facingY = facing.CreateComponent(Of ViewOrientedComponent)()
        facingY.FixedAxis = ViewOrientedComponent.AxisOriented_e.Y
        facingY.OrientedAxis = ViewOrientedComponent.AxisOriented_e.Y
        view.Scene.Add(facing, False)

        ' The view looks along Z with a scale of 4.
        Dim xform As Double() = {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 4, 0, 0, 0}
        ' The array is the view transform: an identity rotation followed by the scale value 4.
        view.Draw(xform)
        ' The scale component cancels the view scale: 1 / 4 = 0.25.
        Assert.Equal(New Vect(0.25), root.Transform.Scale)
        ' The children were added near first, but the depth test reorders them so that far (z = 5)
        ' comes before near (z = 2).
        Assert.Equal({far, near}, root.Children)
        ' Seen across its X axis the marker keeps its look; seen along its Z axis it is hidden.
        Dim markers = view.Scene.GetAllObjects().Take(2).ToArray()
        Assert.True(markers(0).Active)
        Assert.Equal(0.2, DirectCast(markers(0).GetComponent(Of Render3D)().BaseMaterial, BaseSpecularMaterial).Transparency, 6)
        Assert.False(markers(1).Active)
        ' Z turned toward the camera about the fixed X; placed 2 along the view's X and 3 against its Y.
        Assert.True(oriented.Transform.Z.Distance(Down) < 0.000001 AndAlso oriented.Transform.X.Distance(Vect.UnitX) < 0.000001)
        Assert.Equal(New Vect(2, -3, 0), oriented.Transform.Position)
        ' Y toward the camera, Z along the view's Y.
        Assert.True(facing.Transform.Y.Distance(Down) < 0.000001 AndAlso facing.Transform.Z.Distance(Vect.UnitY) < 0.000001)
    End Sub

    <Fact>
    Public Sub ViewPositionnedComponent_PlacesInViewAxesUnderATurnedParent()
        Dim view As New SceneView
        Dim parent As New SceneObject
        parent.Transform.Rotate(Quaternion.RotationBetween(Vect.UnitY, Vect.UnitZ))
        Dim placed As New SceneObject
        parent.AddChild(placed)
        view.Scene.Add(parent, False)
        ' The third value, 1, is placed along the view direction rather than along any parent
        ' axis.
        placed.CreateComponent(Of ViewPositionnedComponent)().InitialPosition = New Vect(2, 3, 1)

        view.Draw({1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 4, 0, 0, 0})
        ' The expected point is 2 along scene X, 3 against scene Y and 1 along the normalised ray
        ' direction. Because it is checked in scene coordinates, the parent's turn does not change
        ' it.
        Dim due = 2 * Vect.UnitX - 3 * Vect.UnitY + view.Scene.Ray.direction.Normalized
        Assert.True(TransformHelp.TransformPointFromSceneObjectToScene(New Vect(), placed).Distance(due) < 0.000001)
    End Sub

    <Fact>
    Public Sub ManipulatorComponent_DragsInTheViewPlaneUnderATurnedParent()
        Dim view As New SceneView
        Dim parent As New SceneObject
        parent.Transform.Rotate(Quaternion.RotationBetween(Vect.UnitY, Vect.UnitZ))
        Dim held As New SceneObject, handle As New SceneObject
        parent.AddChild(held)
        held.AddChild(handle)
        view.Scene.Add(parent, False)
        Dim manipulator = handle.CreateComponent(Of ManipulatorComponent)()
        manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.View_Translation

        view.Scene.Ray = New Ray With {.origin = New Vect(0, 0, 5), .direction = Down}
        manipulator.StartDrag()
        view.Scene.Ray = New Ray With {.origin = New Vect(3, 2, 5), .direction = Down}
        manipulator.SetDragPosition()
        ' The handle follows the cursor's move of (3,2) in scene coordinates, even though it sits
        ' two levels below a turned parent.
        Assert.True(TransformHelp.TransformPointFromSceneObjectToScene(New Vect(), handle).Distance(New Vect(3, 2, 0)) < 0.000001)
    End Sub

    <Fact>
    Public Sub ClickActionComponent_RunsTheButtonsAction()
        Dim view As New SceneView
        Dim button As New SceneObject With {.Tag = New SceneObjectTag With {.Name = "FRONT"}}
        view.Scene.Add(button, False)
        Dim click = button.CreateComponent(Of ClickActionComponent)()
        Dim calls As New List(Of String)
        click.LeftClickAction = Sub(s, tag) calls.Add("left " & tag)
        click.RightClickAction = Sub(s, tag) calls.Add("right " & tag)

        ' Hovering the button lets the view's mouse-down reach it, which produces "left FRONT".
        view.Scene.Hover.HoverOne(button)
        view.MouseDown(0, 0, MouseButton_e.LEFT)
        ' Invoked directly, the right action adds an entry with no name after "right".
        click.Invoke(MouseButton_e.RIGHT)
        ' No middle action is set yet, so this call adds no entry, and the list ends with only
        ' three.
        click.Invoke(MouseButton_e.MIDDLE)
        ' Untagged, the middle action gets no name.
        click.MiddleClickAction = Sub(s, tag) calls.Add("middle " & (tag Is Nothing))
        button.Tag = Nothing
        click.Invoke(MouseButton_e.MIDDLE)
        Assert.Equal({"left FRONT", "right ", "middle True"}, calls)
    End Sub

    <Fact>
    Public Sub ColorsMgr_SetsTheFaceOpacity()
        ' ColorsMgr holds shared materials. The value set here applies to the default and selected
        ' face materials but not to MeshFaceSelected2, which stays at 1.
        ColorsMgr.SetMeshFaceTransparency(0.3)
        Assert.Equal(0.3, DirectCast(ColorsMgr.MeshFaceDefault, BaseSpecularMaterial).Opacity, 6)
        Assert.Equal(0.3, DirectCast(ColorsMgr.MeshFaceSelected, BaseSpecularMaterial).Opacity, 6)
        Assert.Equal(1, DirectCast(ColorsMgr.MeshFaceSelected2, BaseSpecularMaterial).Opacity, 6)
        ' The opacity is put back to 1 so that later tests using the shared materials see faces
        ' fully opaque.
        ColorsMgr.SetMeshFaceTransparency(1)
        Assert.Equal(255, ColorsMgr.HoverMaterial.Albedo.B)
        Assert.NotSame(ColorsMgr.HoverMaterial, ColorsMgr.SelectMaterial)
    End Sub

End Class
