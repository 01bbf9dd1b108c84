Imports GARLERIX.AllaVo.ModelManager.Converter.ELVENOMesh
Imports GARLERIX.AllaVo.ModelManager.Converter.SOLIDWORKS
Imports GARLERIX.AllaVo.ModelManager.DataModel
Imports GARLERIX.AllaVo.ModelManager.SceneEngine_Toolkit
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.SceneView
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine

Public Class DataModelTests

    ''' <summary>Two 10 x 10 squares, at z = 0 and z = 5, of two triangles each.</summary>
    Private Shared Function TwoLayers() As BodyDataModel
        ' Vertices are keyed by insertion index, so 0 to 3 form the square at z = 0 and 4 to 7 the
        ' one at z = 5, each going round (0,0), (10,0), (10,10), (0,10).
        Dim tess As New TessellationDataModel
        For Each z In {0.0, 5.0}
            For Each p In {New Vect(0, 0, z), New Vect(10, 0, z), New Vect(10, 10, z), New Vect(0, 10, z)}
                tess.Vertices.Add(tess.Vertices.Count, p)
            Next
        Next
        For Each corners In {({0, 1, 2}), ({0, 2, 3}), ({4, 5, 6}), ({4, 6, 7})}
            ' Facets are numbered 0 to 3 and FaceID is the facet index divided by 2, so facets 0
            ' and 1 make face 0 (lower square) and facets 2 and 3 face 1 (upper square).
            Dim facet As New FacetDataModel With {.FaceID = tess.Facets.Count \ 2}
            facet.VerticesIDs.AddRange(corners)
            tess.Facets.Add(tess.Facets.Count, facet)
        Next
        Return New BodyDataModel With {.Tessellation = tess}
    End Function

    <Fact>
    Public Sub DataModel_BVH_FindsTheNearestFacet()
        Dim body = TwoLayers()
        Dim bvh As New DataModel_BVH(body)
        bvh.BuildBVH()

        ' t and hit are passed by reference; IntersectBVH only overwrites them when it finds a
        ' nearer facet, so t must start at Double.MaxValue.
        Dim t As Double = Double.MaxValue
        Dim hit As FacetDataModel = Nothing
        ' Straight down from (7, 3, 10) the ray meets the upper square first at distance 5; since
        ' x > y there, the point lies in triangle 4-5-6, which is facet 2.
        bvh.IntersectBVH(New Ray With {.origin = New Vect(7, 3, 10), .direction = New Vect(0, 0, -1)}, 0, t, hit)
        Assert.Same(body.Tessellation.Facets(2), hit)
        Assert.Equal(5, t, 4)
        ' From below, the lower square is the nearer one.
        t = Double.MaxValue
        ' Straight up from (3, 7, -1) the ray meets z = 0 after 1; since y > x there, the point
        ' lies in triangle 0-2-3, which is facet 1.
        bvh.IntersectBVH(New Ray With {.origin = New Vect(3, 7, -1), .direction = New Vect(0, 0, 1)}, 0, t, hit)
        Assert.Same(body.Tessellation.Facets(1), hit)
        Assert.Equal(1, t, 4)

        t = Double.MaxValue
        hit = Nothing
        ' At x = 20 the ray passes beside both squares, so hit stays Nothing and t keeps its start
        ' value.
        bvh.IntersectBVH(New Ray With {.origin = New Vect(20, 3, 10), .direction = New Vect(0, 0, -1)}, 0, t, hit)
        Assert.Null(hit)
        Assert.Equal(Double.MaxValue, t)
    End Sub

    <Fact>
    Public Sub Storer_ChainsSegments()
        ' Segments go in as point pairs; GetFirst gives the point a chain starts from and GetNext
        ' the point that follows a given one.
        Dim store As New Storer(6)
        ' Segments given out of order and one of them reversed: 3-4, 1-2, 2-3, and 3-2 again.
        store.Add(3, 4)
        store.Add(1, 2)
        store.Add(2, 3)
        store.Add(3, 2)
        ' Only point 1 is never the end of a segment, so the chain starts there and runs 1-2-3-4;
        ' the reversed 3-2 does not break it, and the last point, 4, returns itself.
        Assert.Equal(1, store.GetFirst())
        Assert.Equal({2, 3, 4, 4}, {store.GetNext(1), store.GetNext(2), store.GetNext(3), store.GetNext(4)})

        ' A closed loop 0-1-2-0 starts where its first segment starts.
        store.Clear()
        store.Add(0, 1)
        store.Add(1, 2)
        store.Add(2, 0)
        ' In a closed loop every point follows another, so the start falls back to the first
        ' segment's start, 0.
        Assert.Equal(0, store.GetFirst())
        Assert.Equal({1, 2, 0}, {store.GetNext(0), store.GetNext(1), store.GetNext(2)})
    End Sub

    <Fact>
    Public Sub BodyDataModel_BVHObject_PicksFaceEdgeAndVertex()
        Dim body = MeshTests.TwoFaceSquare().ToBodyDataModelEx()
        Dim bvh As New BodyDataModel_BVHObject
        bvh.AddBDM(body)
        bvh.BuildBVH()
        Dim view As New SceneView
        view.Scene.Add(bvh, True)
        ' The view looks along Z; a screen point is a scene point.
        Dim xform As Double() = {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0}
        ' Moves the pointer to (x, y) through the view and returns the collider of whatever is
        ' hovered, or Nothing when nothing is.
        Dim picked = Function(x As Double, y As Double)
                         view.MouseMove(x, y, xform)
                         Return view.Scene.Hover.HoveredObject?.GetCollider()
                     End Function

        ' Points on either side of the diagonal pick the facets of face 0 and face 1; a point on
        ' the diagonal picks the fin of edge 0.
        Assert.Equal(0, Assert.IsType(Of BodyDataModel_BVHObject.FacetCollider)(picked(7, 3)).FaceID)
        Assert.Equal(1, Assert.IsType(Of BodyDataModel_BVHObject.FacetCollider)(picked(2, 8)).FaceID)
        Assert.Equal(0, Assert.IsType(Of BodyDataModel_BVHObject.FinCollider)(picked(5, 5)).EdgeID)
        Dim corner = body.Vertices(0).Position
        ' At a vertex's exact position the vertex sphere wins over the facets and fins that also
        ' meet there.
        Assert.IsType(Of SphereCollider)(picked(corner.x, corner.y))
        ' (12, 5) lies outside the square, so nothing is hovered.
        Assert.Null(picked(12, 5))

        ' Over the first facet and its diagonal, a ray pointing away or running parallel to the plane misses.
        Dim t As Double
        ' Every facet and fin collider, leaving out the vertex spheres, is checked against the two
        ' rays; t is only an output here and is not checked.
        For Each collider In bvh.Children.Select(Function(c) c.GetCollider()).Where(Function(c) TypeOf c IsNot SphereCollider)
            Assert.False(collider.IsColliding(New Ray With {.origin = New Vect(5, 4.9995, 5), .direction = New Vect(0, 0, 1)}, t))
            Assert.False(collider.IsColliding(New Ray With {.origin = New Vect(7, 3, 1), .direction = New Vect(-1, 0, 0)}, t))
        Next
    End Sub

    <Fact>
    Public Sub BodyDataModel_BVHObject_BoxesHoldTheirEdges()
        ' Facets at x 0-4, 30-34 and 36-40 are split at x 20. The edge at y 2 from x 0 to 39 (centre 19.5)
        ' goes left; the edge from x 20 to 21, built first, goes right.
        Dim tess As New TessellationDataModel
        ' x, y pairs giving 13 vertices: 0 to 8 are the three facet triangles, 9 and 10 are (20,
        ' 0) and (21, 0) for edge 0, 11 and 12 are (0, 2) and (39, 2) for edge 1.
        Dim points = {0, 0, 4, 0, 0, 4, 36, 0, 40, 0, 40, 4, 30, 0, 34, 0, 34, 4, 20, 0, 21, 0, 0, 2, 39, 2}
        For i = 0 To points.Length \ 2 - 1
            tess.Vertices.Add(i, New Vect(points(2 * i), points(2 * i + 1), 0))
        Next
        Dim body As New BodyDataModel With {.Tessellation = tess}
        For f = 0 To 2
            ' Facet f uses vertices 3f to 3f + 2: facet 0 spans x 0 to 4, facet 1 x 36 to 40,
            ' facet 2 x 30 to 34.
            tess.Facets.Add(f, New FacetDataModel With {.VerticesIDs = New List(Of Integer) From {3 * f, 3 * f + 1, 3 * f + 2}})
        Next
        For e = 0 To 1
            ' Edge e has one fin whose EntityID is e and whose vertices are 9 + 2e and 10 + 2e.
            tess.Fins.Add(e, New FinDataModel With {.EntityID = e, .VerticesIDs = New List(Of Integer) From {9 + 2 * e, 10 + 2 * e}})
            body.Edges.Add(New EdgeDataModel With {.ID = e, .FinsIDs = New List(Of Integer) From {e}})
        Next
        Dim bvh As New BodyDataModel_BVHObject
        bvh.AddBDM(body)
        bvh.BuildBVH()
        Dim view As New SceneView
        view.Scene.Add(bvh, True)

        ' x = 30 is right of the split yet on edge 1, which went left; picking it means its box
        ' must reach the whole length of the edge.
        view.MouseMove(30, 2, {1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0})
        Assert.Equal(1, Assert.IsType(Of BodyDataModel_BVHObject.FinCollider)(view.Scene.Hover.HoveredObject?.GetCollider()).EdgeID)
    End Sub

End Class
