Imports GARLERIX.AllaVo.ModelManager.Converter.ELVENOMesh
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
Imports GARLERIX.Eagle

Public Class MeshTests

    ''' <summary>The mesh's Double-array form: stride, vertices, then per facet 3 x [id, flag, neighbour] and [flag, face].</summary>
    Friend Shared Function Values(mesh As TelvaBex.ELVENOMesh) As Double()
        Dim data As Object = Nothing
        mesh.WritetoVARIANT(data)
        Return DirectCast(data, Double())
    End Function

    ''' <summary>The 10 x 10 square at z = 0 cut along its diagonal 0-2 into two faces, 0 and 1.</summary>
    Friend Shared Function TwoFaceSquare() As TelvaBex.ELVENOMesh
        Dim mesh As New TelvaBex.ELVENOMesh()
        mesh.ReadfromVARIANT(New Double() {1, 4, 0, 0, 0, 10, 0, 0, 10, 10, 0, 0, 10, 0, 2,
                                           0, 0, -1, 1, 0, -1, 2, 0, -1, 0, 0,
                                           0, 0, -1, 2, 0, -1, 3, 0, -1, 0, 1, 0, 0})
        Return mesh
    End Function

    <Fact>
    Public Sub PredefinedMeshModule_GivesMeshesAndBoxes()
        For Each prefab In {PredefinedMesh_e.ArrowCircularBase2D, PredefinedMesh_e.Arrow2D, PredefinedMesh_e.Circle2D, PredefinedMesh_e.Annulus2D,
                            PredefinedMesh_e.Quadrant2D, PredefinedMesh_e.QuadrantAnnulus2D, PredefinedMesh_e.SemiCircle2D}
            Dim mesh As TelvaBex.ELVENOMesh = Nothing
            Assert.True(PredefinedMeshModule.TryGetPrefabMesh(prefab, mesh))
            Dim v = Values(mesh)
            Assert.True(v(2 + 3 * v(1)) > 0, $"{prefab} has facets")
            Assert.NotNull(PredefinedMeshModule.GetPrefabMesh(prefab))
        Next
        Dim box = PredefinedMeshModule.GetPrefabMeshBox(PredefinedMesh_e.Quadrant2D)
        Assert.Equal({0.0, 0, 50, 50}, {box.Xmin, box.Ymin, box.Xmax, box.Ymax})
        Dim meshBox = PredefinedMeshModule.GetPrefabMesh(PredefinedMesh_e.Quadrant2D).box
        Assert.Equal({0.0, 0, 50, 50}, {meshBox.xmin, meshBox.ymin, meshBox.xmax, meshBox.ymax})

        Assert.False(PredefinedMeshModule.TryGetPrefabMeshBox(PredefinedMesh_e.None, box))
        Assert.Null(box)
        Assert.Throws(Of KeyNotFoundException)(Function() PredefinedMeshModule.GetPrefabMesh(PredefinedMesh_e.None))
    End Sub

    <Fact>
    Public Sub Tool2D_OutlinesTheToolAlongZ()
        ' The body, 7 wide and 75 long, closed by a half circle about the base point.
        PrefabsTests.AssertBox(PredefinedMeshModule.GetPrefabMesh(PredefinedMesh_e.Tool2D).box, 0.1, -3.5, 0, -3.5, 3.5, 0, 75)
    End Sub

    <Fact>
    Public Sub CircleAndAnnulus_FillTheirRadii()
        Dim disc = PredefinedMeshModule.GetPrefabMesh(PredefinedMesh_e.Circle2D).box
        ' Within the 0.1 the arcs are followed to.
        Assert.All({-disc.xmin, -disc.ymin, disc.xmax, disc.ymax}, Sub(d) Assert.InRange(d, 5.9, 6))
        Assert.Equal(12, PredefinedMeshModule.GetPrefabMeshBox(PredefinedMesh_e.Circle2D).XLength)

        ' Every vertex of the ring lies on its inner (80) or outer (85) circle: the hole stays empty.
        Dim v = Values(PredefinedMeshModule.GetPrefabMesh(PredefinedMesh_e.Annulus2D))
        Dim radii = Enumerable.Range(0, CInt(v(1))).Select(Function(i) System.Math.Round(New Vect(v(2 + 3 * i), v(3 + 3 * i), v(4 + 3 * i)).Norm, 6)).Distinct()
        Assert.Equal({80.0, 85.0}, radii.OrderBy(Function(r) r))
        Assert.Equal(2, v.Skip(3 + 3 * CInt(v(1))).Where(Function(x, i) i Mod 11 = 10).Distinct().Count())
    End Sub

    <Fact>
    Public Sub ToBodyDataModelEx_AndOneFaceBack()
        Assert.Null(CType(Nothing, TelvaBex.ELVENOMesh).ToBodyDataModelEx())
        Dim body = TwoFaceSquare().ToBodyDataModelEx()
        Assert.Equal(4, body.Tessellation.Vertices.Count)
        Assert.Equal({0, 1, 2}, body.Tessellation.Facets(0).VerticesIDs)
        Assert.Equal({0, 2, 3}, body.Tessellation.Facets(1).VerticesIDs)
        Assert.Equal({0, 1}, body.Faces.Select(Function(f) f.ID))
        ' The diagonal is the one edge between the faces, with a fin on each side and a vertex at its start.
        Dim edge = Assert.Single(body.Edges)
        Assert.Equal(2, edge.FinsIDs.Count)
        Assert.Equal({0, 2}, edge.VerticesIDs.OrderBy(Function(i) i))
        Assert.Single(body.Vertices)

        Dim back = Values(body.Faces(1).ToELVENOMeshEx())
        Assert.Equal(3.0, back(1))
        Assert.Equal({0.0, 0, 0, 10, 10, 0, 0, 10, 0}, back.Skip(2).Take(9))
        Assert.Equal({1.0, 0, 1, 2, 1}, {back(11), back(12), back(15), back(18), back(22)})

        ' A prefab mesh is one face: all its facets, and the same outline back.
        Dim quadrant = PredefinedMeshModule.GetPrefabMesh(PredefinedMesh_e.Quadrant2D)
        Dim v = Values(quadrant)
        body = quadrant.ToBodyDataModelEx()
        Assert.Equal(v(2 + 3 * v(1)), Assert.Single(body.Faces).FacetsIDs.Count)
        Dim box = body.Faces(0).ToELVENOMeshEx().box
        Assert.Equal({0.0, 0, 50, 50}, {box.xmin, box.ymin, box.xmax, box.ymax})
    End Sub

End Class
