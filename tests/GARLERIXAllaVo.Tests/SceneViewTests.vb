Imports GARLERIX.Eagle
Imports MGEOMGlobals = GARLERIX.MGEOMNetTools.MGEOMGlobals
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Enums
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.SceneView

''' <summary>
''' The view transforms are written as the 3D view gives them (pixel = scale * R p + T, R's rows
''' being the screen's right, down and depth axes) and inverted as the view adapter passes them.
''' </summary>
Public Class SceneViewTests

    ' Front view, 2 pixels per unit, the origin at pixel (100, 100).
    Private Shared ReadOnly Front As Double() = MGEOMGlobals.InverseXForm({1, 0, 0, 0, -1, 0, 0, 0, -1, 100, 100, 0, 2, 0, 0, 0})

    <Fact>
    Public Sub MouseInput_HoversNearerObject_SelectsClicksDragsAndDeselects()
        Dim view As New SceneView()
        Dim far As New Box(10, 10, 10, True)
        far.Transform.Position = New Vect(0, 0, -50)
        Dim near As New Box(10, 10, 10, True)
        view.Scene.Add(far, True)
        view.Scene.Add(near, True)
        Dim clicks As Integer = 0
        near.CreateComponent(Of ClickActionComponent)().LeftClickAction = Sub(sender, tag) clicks += 1
        Dim manipulator = near.CreateComponent(Of ManipulatorComponent)()
        manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.X_Translation
        manipulator.MoveParent = True

        ' An inactive object is not picked: the one behind it is.
        near.Active = False
        view.MouseMove(100, 100, Front)
        Assert.Same(far, view.Scene.Hover.HoveredObject)
        near.Active = True
        view.MouseMove(100, 100, Front)
        Assert.Same(near, view.Scene.Hover.HoveredObject)
        view.MouseDown(100, 100, MouseButton_e.LEFT)
        Assert.True(view.Scene.Selection.HasSelected)
        Assert.Equal(1, clicks)

        ' The first move starts the drag; the next one moves 30 units right and 5 up, and only x follows.
        view.MouseMove(100, 100, Front)
        view.MouseMove(160, 90, Front)
        Assert.Equal(New Vect(30, 0, 0), near.Transform.Position)
        view.MouseUp(160, 90, MouseButton_e.LEFT)
        Assert.False(manipulator.InDrag)
        Assert.False(view.Scene.Selection.HasSelected)
        Assert.Equal(35.0, view.Scene.GetBox().xmax)

        view.MouseMove(10, 10, Front)
        Assert.Null(view.Scene.Hover.HoveredObject)
        view.Scene.Selection.SelectOne(far)
        view.MouseDown(10, 10, MouseButton_e.LEFT)
        Assert.False(view.Scene.Selection.HasSelected)
        Assert.Equal(1, clicks)
    End Sub

    <Fact>
    Public Sub MouseMove_PicksThroughAGroupsBox()
        Dim view As New SceneView()
        ' A group's box is entered before its children and before what lies behind it; its farther child comes first.
        Dim group As New SceneEngine.SceneObject()
        group.CreateCollider(Of SceneEngine.BoxCollider)().AABB = New AxisAlignBox(-20, -5, -5, 20, 5, 5)
        Dim back As New Box(2, 2, 2, True)
        back.Transform.Position = New Vect(0, 0, -4)
        group.AddChild(back)
        Dim child As New Box(4, 4, 4, True)
        group.AddChild(child)
        Dim behind As New Box(10, 10, 10, True)
        behind.Transform.Position = New Vect(15, 0, -50)
        view.Scene.Add(group, True)
        view.Scene.Add(behind, True)

        view.MouseMove(100, 100, Front)
        Assert.Same(child, view.Scene.Hover.HoveredObject)
        ' At x 15 the group's box holds no child: the box behind it is picked.
        view.MouseMove(130, 100, Front)
        Assert.Same(behind, view.Scene.Hover.HoveredObject)
    End Sub

    <Fact>
    Public Sub OrientAndZoomToFit_WithNoViewLinked_DoNothing()
        Dim view As New SceneView()
        view.OrientActiveView("TOP")
        view.ZoomToFit()
    End Sub

    <Fact>
    Public Sub GetRayFromScreenCoordinates_LooksAlongTheViewThroughThePixel()
        Dim view As New SceneView()
        view.Scene.Add(New Box(4, 4, 4, True), True)
        ' Top view: right is +X, down is +Z, depth is -Y; 2 pixels per unit, the origin at pixel (100, 50).
        Dim top = MGEOMGlobals.InverseXForm({1, 0, 0, 0, 0, 1, 0, -1, 0, 100, 50, 0, 2, 0, 0, 0})

        Dim ray = view.GetRayFromScreenCoordinates(120, 80, top)

        ' Pixel (120, 80) is x 10, z 15; the ray starts 2 (the box's reach) before the plane through its centre.
        Assert.Equal(New Vect(0, -1, 0), ray.direction)
        Assert.Equal(New Vect(10, 2, 15), ray.origin)
        Assert.Equal(-2.0, ray.near)
        Assert.Equal(2.0, ray.far)
    End Sub

End Class
