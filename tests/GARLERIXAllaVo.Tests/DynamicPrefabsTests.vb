Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs

''' <summary>
''' Handles are dragged as SceneView does: the press starts the drag with the scene's ray on the
''' handle, each move sets a new ray and the drag position, the release ends the drag.
''' </summary>
Public Class DynamicPrefabsTests

    ''' <summary>
    ''' The origin is set 100 units back along the direction, so the ray passes through target
    ''' heading in that direction.
    ''' </summary>
    Private Shared Function RayTo(target As Vect, direction As Vect) As Ray
        Return New Ray With {.origin = target - direction * 100, .direction = direction}
    End Function

    ''' <summary>
    ''' The handle must already belong to a scene, since the rays are set on handle.Scene.
    ''' </summary>
    Private Shared Sub Drag(handle As SceneObject, grab As Vect, target As Vect, direction As Vect)
        Dim manip = handle.GetComponent(Of ManipulatorComponent)()
        handle.Scene.Ray = RayTo(grab, direction)
        manip.StartDrag(True)
        handle.Scene.Ray = RayTo(target, direction)
        manip.SetDragPosition()
        manip.EndDrag()
    End Sub

    ''' <summary>
    ''' Adds the object to a new Scene with False and returns the same object, so it can be built
    ''' and placed in one expression.
    ''' </summary>
    Private Shared Function InScene(Of T As SceneObject)(obj As T) As T
        Call New Scene().Add(obj, False)
        Return obj
    End Function

    ''' <summary>
    ''' Down looks along -Z and suits handles moving in the XY plane; Across looks along -X and is
    ''' used for handles that move along Z, which a ray along Z cannot express.
    ''' </summary>
    Private Shared ReadOnly Down As New Vect(0, 0, -1)
    Private Shared ReadOnly Across As New Vect(-1, 0, 0)

    <Fact>
    Public Sub DynamicBox_FaceHandleResizesTheBoxAndThePinnedFaceHolds()
        Dim db = InScene(New DynamicBox(10, 20, 30, True))
        db.FixedPointMode = DynamicBox.FixedPointMode_e.None
        ' Pinning Face_XMin keeps that face still even though FixedPointMode is None.
        db.FixPoint(CubeReferencePoint_e.Face_XMin)

        Dim grips = db.Children.Where(Function(c) TypeOf c Is Origin2D).ToDictionary(Function(c) c.Metadatas.Name)
        Assert.Equal(ManipulatorComponent.MovementConstraint_e.X_Translation, grips("Face_XMax").GetComponent(Of ManipulatorComponent)().Constraint)
        ' The X max face goes from x 5 to x 8 while the pinned face stays at -5: length 8 - -5 =
        ' 13, centre (-5 + 8) / 2 = 1.5.
        Drag(grips("Face_XMax"), New Vect(5, 0, 0), New Vect(8, 0, 0), Down)

        Assert.Equal(13.0, db.Length, 9)
        Assert.Equal(20.0, db.Width, 9)
        Assert.Equal(30.0, db.Height, 9)
        Assert.Equal(New Vect(1.5, 0, 0), db.Center)
        Assert.Equal(New Vect(-5, 0, 0), grips("Face_XMin").Transform.Position)
        ' The edge grip follows the moved face to x 8 and stays at half the height, z 15.
        Assert.Equal(New Vect(8, 0, 15), grips("Edge_ZMaxXMax").Transform.Position)
        ' The box mesh is 13 x 20 x 30 around its own centre, so half extents 6.5, 10 and 15.
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(db.Children.OfType(Of Box)().Single()), 0.000001, -6.5, -10, -15, 6.5, 10, 15)
        ' The collider is 1.25 times the box around its centre in scene space: x 1.5 ± 13 × 1.25 /
        ' 2 gives -6.625 to 9.625, y ± 12.5, z ± 18.75.
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(db), 0.000001, -6.625, -12.5, -18.75, 9.625, 12.5, 18.75)
    End Sub

    ''' <summary>
    ''' Without a pin the opposite face holds, or the centre, or (None) the whole box follows the
    ''' handle in the view plane.
    ''' </summary>
    <Theory>
    <InlineData(DynamicBox.FixedPointMode_e.OppositeAlways, 8, 0, 13, 1.5, 0)>
    <InlineData(DynamicBox.FixedPointMode_e.CenterAlways, 8, 0, 16, 0, 0)>
    <InlineData(DynamicBox.FixedPointMode_e.None, 8, 3, 10, 3, 3)>
    Public Sub DynamicBox_FixedPointModeChoosesTheAnchor(mode As DynamicBox.FixedPointMode_e, x As Double, y As Double, length As Double, cx As Double, cy As Double)
        Dim db = InScene(New DynamicBox(10, 20, 30, True))
        db.FixedPointMode = mode
        Dim face = db.Children.First(Function(c) c.Metadatas.Name = "Face_XMax")
        ' Moving the X max face from (5, 0, 0) to (8, y, 0): OppositeAlways keeps x -5 (length 13,
        ' centre 1.5), CenterAlways moves both faces by 3 (length 16, centre 0), None slides the
        ' whole box by (3, 3).
        Drag(face, New Vect(5, 0, 0), New Vect(x, y, 0), Down)
        Assert.Equal(length, db.Length, 9)
        Assert.Equal(20.0, db.Width, 9)
        Assert.Equal(New Vect(cx, cy, 0), db.Center)
    End Sub

    <Fact>
    Public Sub DynamicStadium_ShowsOnlyItsCornerHandles()
        Dim ds = InScene(New DynamicStadium(10, 20, 30, True))
        Dim grips = ds.Children.Where(Function(c) TypeOf c Is Origin2D).ToDictionary(Function(c) c.Metadatas.Name)
        ' A stadium keeps its corner grips active but turns off its face grips.
        Assert.Equal({False, True}, {grips("Face_XMax").Active, grips("Corner_XMaxYMaxZMax").Active})
    End Sub

    <Fact>
    Public Sub DynamicRevolvedSolids_FollowTheirRadiusAndHeightHandles()
        ' Handles: base centre, top centre, rim; the cylinder comes last.
        Dim dc = InScene(New DynamicCylinder(10, 2, True))
        ' The top centre goes from z 5 to z 8, then the rim from (2, 0) to (3, 4), whose distance
        ' from the axis sets the radius to 5; the base stays at -5, so the centre is (-5 + 8) / 2
        ' = 1.5.
        Drag(dc.Children(1), New Vect(0, 0, 5), New Vect(0, 0, 8), Across)
        Drag(dc.Children(2), New Vect(2, 0, -5), New Vect(3, 4, -5), Down)
        Assert.Equal(5.0, dc.Radius, 9)
        Assert.Equal(New Vect(0, 0, 1.5), dc.Center)
        ' The mesh is 13 high around its own centre, hence z ± 6.5 with tolerance for the faceted
        ' round; the collider here is the bare scene space extent, not scaled.
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(dc.Children(3)), 0.1, -5, -5, -6.5, 5, 5, 6.5)
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(dc), 0.000001, -5, -5, -5, 5, 5, 8)

        ' Handles: base centre, top centre, base rim, top rim; the cone comes last.
        Dim cone = InScene(New DynamicCone(10, 2, 4, True))
        ' The top rim goes from radius 4 to 6, then the base centre from z -5 to -7, carrying the
        ' base rim of radius 2 down with it.
        Drag(cone.Children(3), New Vect(4, 0, 5), New Vect(6, 0, 5), Down)
        Drag(cone.Children(0), New Vect(0, 0, -5), New Vect(0, 0, -7), Across)
        Assert.Equal(New Vect(2, 0, -7), cone.Children(2).Transform.Position)
        ' The widest radius 6 gives the x and y extent, and the 12 high cone spans z ± 6 around
        ' its own centre.
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(cone.Children(4)), 0.1, -6, -6, -6, 6, 6, 6)
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(cone), 0.000001, -6, -6, -7, 6, 6, 5)

        ' The radius handle starts at the centre and moves along X.
        Dim ds = InScene(New DynamicSphere(5, True))
        ' Dragging the radius handle from the centre to x 7 makes the radius 7.
        Drag(ds.Children(0), New Vect(0, 0, 0), New Vect(7, 0, 0), Down)
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(ds.Children(1)), 0.1, -7, -7, -7, 7, 7, 7)
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(ds), 0.000001, -7, -7, -7, 7, 7, 7)
    End Sub

    ''' <summary>Built without a collider (the default), each still follows its handles and centre.</summary>
    <Fact>
    Public Sub DynamicShapesWithoutCollider_FollowTheirHandles()
        ' The four-argument constructor leaves the collider out.
        Dim db = InScene(New DynamicBox(10, 20, 30))
        Dim face = db.Children.First(Function(c) c.Metadatas.Name = "Face_XMax")
        Drag(face, New Vect(5, 0, 0), New Vect(8, 0, 0), Down)
        ' Setting Center moves the handles: the X max face ends at 1 + 13 / 2 = 7.5, with y and z
        ' from the new centre.
        db.Center = New Vect(1, 2, 3)
        Assert.Equal(New Vect(7.5, 2, 3), face.Transform.Position)
        ' XAxisDynamic adds a DynamicLine along X; moving its end grip by 2 stretches the length
        ' from 13 to 15.
        db.XAxisDynamic = True
        Drag(db.Children.OfType(Of DynamicLine)().First().Children(2), New Vect(7.5, 2, 3), New Vect(9.5, 2, 3), Down)
        Assert.Equal(15.0, db.Length, 9)

        Dim dc = InScene(New DynamicCylinder(10, 2))
        Drag(dc.Children(2), New Vect(2, 0, -5), New Vect(3, 4, -5), Down)
        dc.Center = New Vect(0, 0, 1)
        ' The radius is 5 after the rim drag, and with the centre at z 1 the 10 high base sits at
        ' 1 - 5 = -4.
        Assert.Equal(New Vect(5, 0, -4), dc.Children(2).Transform.Position)

        Dim cone = InScene(New DynamicCone(10, 2, 4))
        Drag(cone.Children(3), New Vect(4, 0, 5), New Vect(6, 0, 5), Down)
        ' Top radius 6 sets x and y; the height stays 10, so z is ± 5.
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(cone.Children(4)), 0.1, -6, -6, -5, 6, 6, 5)

        Dim ds = InScene(New DynamicSphere(5))
        Drag(ds.Children(0), New Vect(0, 0, 0), New Vect(7, 0, 0), Down)
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(ds.Children(1)), 0.1, -7, -7, -7, 7, 7, 7)
    End Sub

    <Fact>
    Public Sub DynamicCylinder_BaseHandleCarriesTheTopHandle()
        Dim dc = InScene(New DynamicCylinder(10, 2, True))
        ' Moving the base centre from -5 to -7 also moves the top from 5 to 3, keeping the height
        ' at 10; the top drag then makes it 12.
        Drag(dc.Children(0), New Vect(0, 0, -5), New Vect(0, 0, -7), Across)
        Assert.Equal(New Vect(0, 0, 3), dc.Children(1).Transform.Position)
        Drag(dc.Children(1), New Vect(0, 0, 3), New Vect(0, 0, 5), Across)
        Assert.Equal(12.0, PrefabsTests.ColliderBox(dc).ZLength, 9)
    End Sub

    <Fact>
    Public Sub DynamicPointShapes_FollowTheirPointHandles()
        Dim dl = InScene(New DynamicLine(New Vect(0, 0, 0), New Vect(10, 0, 0), True))
        Dim lengths As New List(Of Double)
        AddHandler dl.OnLengthChange, Sub(s, e) lengths.Add(e.Length)
        ' The end grip moves from (10, 0, 0) to (10, 20, 0), giving length √(10² + 20²) = √500;
        ' OnLengthChange fires once for the drag.
        Drag(dl.Children(2), New Vect(10, 0, 0), New Vect(10, 20, 0), Down)
        Assert.Equal(New Vect(10, 20, 0), dl.EndPoint)
        Assert.Equal(System.Math.Sqrt(500), lengths.Single(), 9)
        ' The collider is the segment's extent, x 0 to 10 and y 0 to 20, padded by 20 on every
        ' side.
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(dl), 0, -20, -20, -20, 30, 40, 20)

        Dim dp = InScene(New DynamicPolyline(True))
        dp.AddPoint(New Vect(0, 0, 0))
        dp.AddPoint(New Vect(10, 0, 0))
        dp.AddPoint(New Vect(10, 10, 0))
        ' The grip of the third point moves from (10, 10) to (20, 10), so the extent becomes x 0
        ' to 20, y 0 to 10, with no padding.
        Drag(dp.Children(3), New Vect(10, 10, 0), New Vect(20, 10, 0), Down)
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(dp), 0, 0, 0, 0, 20, 10, 0)

        ' Children: the prism, the three base grips, the height handle.
        Dim pr = InScene(New DynamicPrism(New Vect(0, 0, 0), New Vect(10, 0, 0), New Vect(0, 10, 0), 5, True))
        ' The height goes from 5 to 8, then the base grip at (10, 0, 0) moves to (20, 0, 0); both
        ' the collider and the prism mesh end up x 0 to 20, y 0 to 10, z 0 to 8.
        Drag(pr.Children(4), New Vect(0, 0, 5), New Vect(0, 0, 8), Across)
        Drag(pr.Children(2), New Vect(10, 0, 0), New Vect(20, 0, 0), Down)
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(pr), 0, 0, 0, 0, 20, 10, 8)
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(pr.Children(0)), 0.000001, 0, 0, 0, 20, 10, 8)
    End Sub

    ''' <summary>Places each point as the pointer does: move to it, then click.</summary>
    Private Shared Function Sketch(shape As Dynamic2DSketch.SketchShape_e, points As String) As Dynamic2DSketchExtruded
        Dim sk = InScene(New Dynamic2DSketchExtruded(New Vect(0, 0, 0), Vect.UnitZ, shape, 5))
        For Each pt In points.Split(";"c)
            ' Points are "x,y" pairs separated by semicolons, parsed with the invariant culture so
            ' the decimal separator does not depend on the machine's locale.
            Dim xy = pt.Split(","c).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()
            sk.Scene.Ray = RayTo(New Vect(xy(0), xy(1), 0), Down)
            sk.SetManipulatorPosition()
            sk.SetManipulatorPosition()
            sk.AddPoint()
        Next
        Return sk
    End Function

    Private Shared Function Extrusion(sk As Dynamic2DSketchExtruded) As SceneObject
        ' The extrusion is the only child carrying a CustomMeshComponent.
        Return sk.Children.Single(Function(c) c.GetComponent(Of CustomMeshComponent)() IsNot Nothing)
    End Function

    <Fact>
    Public Sub Dynamic2DSketchExtruded_ExtrudesTheCompletedRectangle()
        Dim sk = Sketch(Dynamic2DSketch.SketchShape_e.RectangleCorner, "0,0")
        ' With one corner placed there is no mesh yet and no outline to draw.
        Assert.Null(Extrusion(sk).GetComponent(Of CustomMeshComponent)().CustomMesh)
        Assert.Null(sk.GetComponent(Of IGLDrawComponent)().IGLDraw)

        ' The second corner completes the rectangle: the outline is drawn as a line and the
        ' extrusion runs 5 below the sketch plane, z -5 to 0.
        sk = Sketch(Dynamic2DSketch.SketchShape_e.RectangleCorner, "0,0;10,6")
        Assert.True(sk.Completed)
        Assert.IsAssignableFrom(Of TelvaBex.EFIPLine)(sk.GetComponent(Of IGLDrawComponent)().IGLDraw)
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(Extrusion(sk)), 0.000001, 0, 0, -5, 10, 6, 0)
    End Sub

    <Fact>
    Public Sub Dynamic2DSketch_UndoKeepsTheFirstPoint()
        Dim sk = Sketch(Dynamic2DSketch.SketchShape_e.Parallelogram, "0,0")
        ' After one point, two undos still leave that first point's grip.
        sk.RemoveLastPoint()
        sk.RemoveLastPoint()
        Assert.Single(sk.Children.OfType(Of Origin2D)())
    End Sub

    ''' <summary>
    ''' The third point of a three-point rectangle or straight slot slides square to the first
    ''' side from the second point, the fourth of an arc slot along the radius.
    ''' </summary>
    <Theory>
    <InlineData(Dynamic2DSketch.SketchShape_e.RectangleCenter, "0,0;4,3", -4, -3, 4, 3)>
    <InlineData(Dynamic2DSketch.SketchShape_e.Rectangle3PtCorner, "0,0;10,0;10,4", 0, 0, 10, 4)>
    <InlineData(Dynamic2DSketch.SketchShape_e.Rectangle3PtCenter, "0,0;5,0;5,3", -5, -3, 5, 3)>
    <InlineData(Dynamic2DSketch.SketchShape_e.Parallelogram, "0,0;10,0;12,4", 0, 0, 12, 4)>
    <InlineData(Dynamic2DSketch.SketchShape_e.Circle, "1,1;4,5", -4, -4, 6, 6)>
    <InlineData(Dynamic2DSketch.SketchShape_e.CirclePerimeter, "5,0;0,5;-5,0", -5, -5, 5, 5)>
    <InlineData(Dynamic2DSketch.SketchShape_e.SlotStraight, "0,0;10,0;13,2", -2, -2, 12, 2)>
    <InlineData(Dynamic2DSketch.SketchShape_e.SlotStraightCenterpoint, "0,0;10,0;10,-2", -12, -2, 12, 2)>
    <InlineData(Dynamic2DSketch.SketchShape_e.SlotArc3Pt, "10,0;-10,0;0,10;-8,3", -12, -2, 12, 12)>
    <InlineData(Dynamic2DSketch.SketchShape_e.SlotArc3Pt, "-10,0;10,0;0,10;8,3", -12, -2, 12, 12)>
    <InlineData(Dynamic2DSketch.SketchShape_e.SlotArcCenterpoint, "0,0;10,0;0,5;1,7", -2, -2, 12, 12)>
    Public Sub Dynamic2DSketchExtruded_OutlinesEachShape(shape As Dynamic2DSketch.SketchShape_e, points As String, xmin As Double, ymin As Double, xmax As Double, ymax As Double)
        ' For example SlotStraight "0,0;10,0;13,2" sets the axis ends and a half width of 2, so x
        ' -2 to 12, y ± 2; Circle "1,1;4,5" has radius 5 from (3, 4). The 0.1 tolerance allows for
        ' faceted arcs.
        Dim sk = Sketch(shape, points)
        Assert.True(sk.Completed)
        PrefabsTests.AssertBox(PrefabsTests.MeshBox(Extrusion(sk)), 0.1, xmin, ymin, -5, xmax, ymax, 0)
    End Sub

    <Fact>
    Public Sub PlaneTransform_RingTurnsAndWingMovesTheHost()
        Dim host = InScene(New SceneObject())
        Dim gizmo As New PlaneTransform(PlaneTransform.PlaneNormale.Z, 0, True)
        host.AddChild(gizmo)

        ' Dragging the ring from (70, 0) to (0, 70) turns the host a quarter turn about Z, so its
        ' X axis becomes Y.
        Drag(gizmo.Children(0), New Vect(70, 0, 0), New Vect(0, 70, 0), Down)
        Assert.True((host.Transform.X - Vect.UnitY).Norm < 0.000001, host.Transform.X.ToString())
        ' Dragging the wing from (20, 20) to (50, 30) moves the host by (30, 10).
        Drag(gizmo.Children(1), New Vect(20, 20, 0), New Vect(50, 30, 0), Down)
        Assert.Equal(New Vect(30, 10, 0), host.Transform.Position)
    End Sub

    <Fact>
    Public Sub PlaneTransform_RingAndWingArePicked()
        Dim view As New SceneView.SceneView()
        Dim gizmo As New PlaneTransform(PlaneTransform.PlaneNormale.Z, 0, True)
        view.Scene.Add(gizmo, True)
        ' The view looks along Z; a screen point is a scene point.
        Dim xform As Double() = {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0}
        ' (50, 50) lies on the ring and (20, 20) on the wing, each picked as its own child.
        view.MouseMove(50, 50, xform)
        Assert.Same(gizmo.Children(0), view.Scene.Hover.HoveredObject)
        view.MouseMove(20, 20, xform)
        Assert.Same(gizmo.Children(1), view.Scene.Hover.HoveredObject)
    End Sub

    <Fact>
    Public Sub AngularSlider_CursorTurnsTheObjectTwoLevelsAbove()
        Dim top = InScene(New SceneObject())
        Dim middle As New SceneObject()
        Dim slider As New AngularSlider()
        top.AddChild(middle)
        middle.AddChild(slider)
        ' The slider's collider spans x -50 to 50, y 0 to 50, flat in z.
        PrefabsTests.AssertBox(PrefabsTests.ColliderBox(slider), 0, -50, 0, 0, 50, 50, 0)
        Dim arrows = slider.Children(0).Children.OfType(Of Arrow2D_RectangularBase)().ToList()
        Assert.Same(ColorsMgr.InclusionMesh, arrows(0).Material)
        Assert.Same(ColorsMgr.ExclusionMesh2D, arrows(1).Material2D)

        ' Seen along -X, the cursor moves from (0, 0, 10) to (0, 10, 0): the top object's Z axis
        ' turns to Y while the middle object, relative to it, keeps Z.
        Drag(slider.Children(1), New Vect(0, 0, 10), New Vect(0, 10, 0), Across)
        Assert.True((top.Transform.Z - Vect.UnitY).Norm < 0.000001, top.Transform.Z.ToString())
        Assert.True((middle.Transform.Z - Vect.UnitZ).Norm < 0.000001)
    End Sub

End Class
