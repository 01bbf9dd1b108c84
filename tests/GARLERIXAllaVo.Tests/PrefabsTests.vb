Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes

Public Class PrefabsTests

    ''' <summary>xmin, ymin, zmin, xmax, ymax, zmax of a kernel box or an engine box.</summary>
    Friend Shared Function Bounds(box As Object) As Double()
        ' Only these two box types are read; any other object fails the DirectCast with an
        ' InvalidCastException.
        If TypeOf box Is AxisAlignBox Then
            Dim b = DirectCast(box, AxisAlignBox)
            Return {b.Xmin, b.Ymin, b.Zmin, b.Xmax, b.Ymax, b.Zmax}
        End If
        Dim k = DirectCast(box, TelvaBex.ELVENOBox)
        Return {k.xmin, k.ymin, k.zmin, k.xmax, k.ymax, k.zmax}
    End Function

    Friend Shared Sub AssertBox(box As Object, tolerance As Double, ParamArray expected As Double())
        Dim actual = Bounds(box)
        For i = 0 To 5
            ' Each bound must lie within the absolute tolerance, and a failure reports the bound's
            ' index, 0 to 5, with both values.
            Assert.True(System.Math.Abs(actual(i) - expected(i)) <= tolerance, String.Format("bound {0}: {1} for {2}", i, actual(i), expected(i)))
        Next
    End Sub

    Friend Shared Function MeshBox(so As SceneObject) As TelvaBex.ELVENOBox
        Return so.GetComponent(Of CustomMeshComponent)().CustomMesh.box
    End Function

    Friend Shared Function ColliderBox(so As SceneObject) As AxisAlignBox
        Return so.GetCollider().BoundingBox
    End Function

    <Fact>
    Public Sub ReadyMadeShapes_BuildTheirMeshesAndBoxes()
        Dim rect As New Rectangle(100, 40, True)
        ' The rectangle is centred on the origin: width 100 gives ±50, height 40 gives ±20, and it
        ' lies flat at z = 0.
        AssertBox(MeshBox(rect), 0.000001, -50, -20, 0, 50, 20, 0)
        AssertBox(ColliderBox(rect), 0, -50, -20, 0, 50, 20, 0)
        ' UpdateMesh rebuilds the mesh at the new size; the collider is not checked afterward.
        rect.UpdateMesh(10.5, 4)
        AssertBox(MeshBox(rect), 0.000001, -5.25, -2, 0, 5.25, 2, 0)

        ' A hexagon of side 10: circumradius 10, flat side at the bottom (y = -10 sin 60°).
        Dim hexagon As New RegularPolygon(6, 10, True)
        AssertBox(MeshBox(hexagon), 0.000001, -10, -8.660254, 0, 10, 8.660254, 0)
        ' The collider is the circumscribed square, ±10 on both axes, so it is taller in y than
        ' the mesh.
        AssertBox(ColliderBox(hexagon), 0.000001, -10, -10, 0, 10, 10, 0)

        ' A square of side 10 with its corners cut 2 along each side keeps its sides at ±5.
        Dim cut As New TruncatedRegularPolygon(4, 10, 2, True)
        AssertBox(MeshBox(cut), 0.000001, -5, -5, 0, 5, 5, 0)
        ' The cut corners sit at (5, 3), since 5 - 2 = 3, and sqrt(25 + 9) ≈ 5.831 is their
        ' distance from the centre, which is the collider's half-size.
        AssertBox(ColliderBox(cut), 0.001, -5.831, -5.831, 0, 5.831, 5.831, 0)

        Dim ring As New Ring2D(True)
        AssertBox(ring.GetComponent(Of PredefinedMeshComponent)().Box, 0, 0, 0, 0, 80, 80, 0)
        AssertBox(ColliderBox(ring), 0, 0, 0, 0, 80, 80, 0)
        ' Assigning another predefined mesh changes the component's Box at once, here to
        ' Circle2D's ±6.
        ring.GetComponent(Of PredefinedMeshComponent)().PredefinedMesh = PredefinedMesh_e.Circle2D
        AssertBox(ring.GetComponent(Of PredefinedMeshComponent)().Box, 0, -6, -6, 0, 6, 6, 0)
        AssertBox(ColliderBox(New Wing2D(True)), 0, 0, 0, 0, 50, 50, 0)
        ' The half disc's arc runs on the +y side of its diameter.
        AssertBox(PredefinedMeshModule.GetPrefabMesh(PredefinedMesh_e.SemiCircle2D).box, 0.1, -50, 0, 0, 50, 50, 0)
        ' The module's box is exact, while the tessellated mesh box above is held only to within
        ' 0.1.
        AssertBox(PredefinedMeshModule.GetPrefabMeshBox(PredefinedMesh_e.SemiCircle2D), 0, -50, 0, 0, 50, 50, 0)

        Dim ball As New GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs.Sphere(5, True)
        AssertBox(MeshBox(ball), 0.1, -5, -5, -5, 5, 5, 5)
        AssertBox(ColliderBox(ball), 0, -5, -5, -5, 5, 5, 5)

        ' Length 100 between the centres of the half-circle ends of radius 20.
        Dim stadium As New Stadium(100, 40, 30, True)
        ' A half-length of 50 plus the radius 20 gives ±70 in x; the width 40 gives ±20 in y and
        ' the height 30 gives ±15 in z.
        AssertBox(MeshBox(stadium), 0.1, -70, -20, -15, 70, 20, 15)
    End Sub

    <Fact>
    Public Sub FlyoutToolbarButton_EachLookCarriesItsOwnSeparator()
        Dim button As New ToolbarButton(New Bitmap(16, 16), True)
        Dim separators As New List(Of Integer)
        For look = 0 To 3
            button.ChangeState(look)
            ' Pixel (20, 10) of each look's drawn picture is the point where that look's separator
            ' lies.
            separators.Add(DirectCast(DirectCast(button.GetComponent(Of IGLDrawComponent)().IGLDraw, ELVENOVueLib.EFIGLBitmap).Picture, Bitmap).GetPixel(20, 10).ToArgb())
        Next
        Dim borders = {System.Drawing.Color.FromArgb(64, 64, 65), System.Drawing.Color.FromArgb(159, 160, 162), System.Drawing.Color.FromArgb(121, 124, 127)}
        ' Look 0 has no separator, so its pixel is fully transparent, ARGB 0; looks 1 to 3 give
        ' the three border colours in order.
        Assert.Equal({0}.Concat(borders.Select(Function(c) c.ToArgb())), separators)
    End Sub

End Class
