Imports GARLERIX.AllaVo.Eagle_Toolkit
Imports GARLERIX.Eagle

Public Class EagleToolkitTests

    ''' <summary>
    ''' Compares the six bounds exactly, in the order xmin, ymin, zmin, xmax, ymax, zmax, so
    ''' expected values must be listed that way and carry no tolerance.
    ''' </summary>
    Private Shared Sub AssertBox(box As AxisAlignBox, ParamArray bounds() As Double)
        Assert.Equal(bounds, {box.Xmin, box.Ymin, box.Zmin, box.Xmax, box.Ymax, box.Zmax})
    End Sub

    <Fact>
    Public Sub AxisAlignBoxExtension_OffsetsByAddAndByRatio()
        Dim box As New AxisAlignBox(0, 0, 0, 10, 4, 2)
        ' The single value is the growth of each length, split over both sides: the x length 10
        ' grows by 4 to 14, running from -2 to 12.
        AssertBox(AxisAlignBoxExtension.OffsetByAdd(box, 4), -2, -2, -2, 12, 6, 4)
        ' Six values push each side outward by its own amount, minimums first: xmax 10 + 4 = 14,
        ' ymax 4 + 5 = 9, zmax 2 + 6 = 8.
        AssertBox(AxisAlignBoxExtension.OffsetByAdd(box, 1, 2, 3, 4, 5, 6), -1, -2, -3, 14, 9, 8)
        ' Each length grows by its ratio: 10, 4 and 2 by 0.5 grow by 5, 2 and 1.
        AssertBox(AxisAlignBoxExtension.OffsetByRatio(box, 0.5), -2.5, -1, -0.5, 12.5, 5, 2.5)
        ' Only x grows here: 10 by 0.2 is 2, one on each side, while ratios of 0 leave y and z
        ' unchanged.
        AssertBox(AxisAlignBoxExtension.OffsetByRatio(box, 0.2, 0, 0), -1, 0, 0, 11, 4, 2)
    End Sub

    <Fact>
    Public Sub Intersection_LinePlaneAndProjections()
        Dim hit As Vect
        Dim line As New Ray With {.origin = New Vect(1, 2, 5), .direction = New Vect(0, 0, -2)}
        Assert.True(Intersection.IntersectionLinePlane(line, New Plane(New Vect(0, 0, 1), Vect.UnitZ), hit))
        Assert.Equal(New Vect(1, 2, 1), hit)
        ' Parallel: in the plane gives the line's origin, off the plane no hit; a null direction no hit.
        Assert.True(Intersection.IntersectionLinePlane(Vect.UnitX, New Vect(3, 0, 1), Vect.UnitZ, New Vect(0, 0, 1), hit))
        Assert.Equal(New Vect(3, 0, 1), hit)
        Assert.False(Intersection.IntersectionLinePlane(Vect.UnitX, New Vect(3, 0, 2), Vect.UnitZ, New Vect(0, 0, 1), hit))
        Assert.False(Intersection.IntersectionLinePlane(New Vect(), New Vect(3, 0, 2), Vect.UnitZ, New Vect(), hit))

        ' The plane takes a point, then a normal that need not be unit: with the normal (0, 0, 3),
        ' the point (4, 5, 6) still drops straight to z = 1.
        Assert.True(Intersection.ProjectionPointOnPlane(New Vect(4, 5, 6), New Plane(New Vect(0, 0, 1), New Vect(0, 0, 3)), hit))
        Assert.Equal(New Vect(4, 5, 1), hit)
        Assert.False(Intersection.ProjectionPointOnPlane(New Vect(4, 5, 6), New Vect(), New Vect(), hit))
        ' The projection keeps the point's coordinate along the direction, x = 4, and takes y and
        ' z from the origin, so the direction's length of 2 does not scale it.
        Assert.True(Intersection.ProjectionPointOnLine(New Vect(4, 5, 6), New Ray With {.origin = New Vect(0, 1, 0), .direction = New Vect(2, 0, 0)}, hit))
        Assert.Equal(New Vect(4, 1, 0), hit)
    End Sub

End Class
