' Builds and queries a bounding volume hierarchy over a body's tessellation triangles, so a ray
' can find its nearest facet without testing every triangle. The constructor records the facet
' count, and BuildBVH must run before any query. BuildBVH computes centroids, fills an index
' permutation, and recursively splits nodes at the midpoint of their longest box axis. Nodes live
' in one flat array, with each interior node's two children in adjacent slots, and each leaf owns
' a contiguous run of the permutation. IntersectBVH walks that array from the root, and
' IntersectTri keeps the closest hit in the caller's t and facetHit.
Imports GARLERIX.Eagle

Namespace ModelManager.DataModel
    Public Class DataModel_BVH

        ''' <summary>
        ''' Permutation of facet keys that Subdivide reorders in place, so each node's triangles sit
        ''' at FirstTriIdx through FirstTriIdx + TriCount - 1.
        ''' </summary>
        Private TriIdx() As UInteger
        Private m_BDM As BodyDataModel
        Private FacetCentroid() As Vect
        Private N As UInteger
        ''' <summary>
        ''' Holds at most 2N-1 nodes, because every split yields two non-empty children, so there
        ''' are at most N leaves.
        ''' </summary>
        Private m_nodes() As BVHNode

        Dim m_rootNodeIdx As UInteger = 0
        ''' <summary>
        ''' Next free slot in m_nodes; it starts at 1 because slot 0 is the root.
        ''' </summary>
        Dim m_nodeUsed As UInteger = 1

        Sub New(ByVal BDM As BodyDataModel)
            m_BDM = BDM
            ' Facet keys must run from 0 to N-1, because BuildBVH uses them directly as array
            ' indexes.
            N = m_BDM.Tessellation.Facets.Count
        End Sub

        Public Sub BuildBVH()
            ReDim FacetCentroid(N - 1)
            ReDim TriIdx(N - 1)
            ReDim m_nodes(2 * N - 2)

            For Each fct As KeyValuePair(Of Integer, FacetDataModel) In m_BDM.Tessellation.Facets
                ' The centroid is the average of the triangle's three corner positions.
                FacetCentroid(fct.Key) = (m_BDM.Tessellation.Vertices.Item(fct.Value.VerticesIDs(0)) _
                                       + m_BDM.Tessellation.Vertices.Item(fct.Value.VerticesIDs(1)) _
                                       + m_BDM.Tessellation.Vertices.Item(fct.Value.VerticesIDs(2))) / 3
                TriIdx(fct.Key) = fct.Key
            Next

            ' The root starts as a leaf covering the whole permutation, and Subdivide turns it
            ' into an interior node if a split succeeds.
            m_nodes(m_rootNodeIdx).LeftNode = 0
            m_nodes(m_rootNodeIdx).FirstTriIdx = 0
            m_nodes(m_rootNodeIdx).TriCount = N

            UpdateNodeBounds(m_rootNodeIdx)
            Subdivide(m_rootNodeIdx)
        End Sub

        ''' <summary>
        ''' Grows a box over every corner of the node's triangles; starting at MaxValue and MinValue
        ''' lets the first corner set each bound.
        ''' </summary>
        Private Sub UpdateNodeBounds(ByVal nodeIdx As UInteger)
            Dim node As BVHNode = m_nodes(nodeIdx)
            Dim minx As Double = Double.MaxValue
            Dim miny As Double = Double.MaxValue
            Dim minz As Double = Double.MaxValue
            Dim maxx As Double = Double.MinValue
            Dim maxy As Double = Double.MinValue
            Dim maxz As Double = Double.MinValue
            For i As Integer = 0 To node.TriCount - 1

                Dim triId As Integer = TriIdx(node.FirstTriIdx + i)

                Dim trifct As FacetDataModel = m_BDM.Tessellation.Facets.Item(triId)

                With m_BDM.Tessellation
                    minx = Math.Min(minx,
                                    .Vertices.Item(trifct.VerticesIDs(0)).x,
                                    .Vertices.Item(trifct.VerticesIDs(1)).x,
                                    .Vertices.Item(trifct.VerticesIDs(2)).x)

                    miny = Math.Min(miny,
                                    .Vertices.Item(trifct.VerticesIDs(0)).y,
                                    .Vertices.Item(trifct.VerticesIDs(1)).y,
                                    .Vertices.Item(trifct.VerticesIDs(2)).y)

                    minz = Math.Min(minz,
                                    .Vertices.Item(trifct.VerticesIDs(0)).z,
                                    .Vertices.Item(trifct.VerticesIDs(1)).z,
                                    .Vertices.Item(trifct.VerticesIDs(2)).z)

                    maxx = Math.Max(maxx,
                                    .Vertices.Item(trifct.VerticesIDs(0)).x,
                                    .Vertices.Item(trifct.VerticesIDs(1)).x,
                                    .Vertices.Item(trifct.VerticesIDs(2)).x)

                    maxy = Math.Max(maxy,
                                    .Vertices.Item(trifct.VerticesIDs(0)).y,
                                    .Vertices.Item(trifct.VerticesIDs(1)).y,
                                    .Vertices.Item(trifct.VerticesIDs(2)).y)

                    maxz = Math.Max(maxz,
                                    .Vertices.Item(trifct.VerticesIDs(0)).z,
                                    .Vertices.Item(trifct.VerticesIDs(1)).z,
                                    .Vertices.Item(trifct.VerticesIDs(2)).z)
                End With
            Next
            ' Written through m_nodes because node is a copy of the structure, not the array slot
            ' itself.
            m_nodes(nodeIdx).AABB = New AxisAlignBox(minx, miny, minz, maxx, maxy, maxz)

        End Sub

        ''' <summary>
        ''' Splits a node holding more than two triangles by partitioning its run in place, then
        ''' recurses into both children.
        ''' </summary>
        Private Sub Subdivide(ByVal nodeIdx As UInteger)

            Dim node As BVHNode = m_nodes(nodeIdx)

            If node.TriCount <= 2 Then Exit Sub

            Dim extent As Vect = node.AABB.upperBound - node.AABB.lowerBound
            Dim axis As Integer = 0

            ' Example: extent (2,5,3) picks y because 5 > 2, and z is not picked because 3 is not
            ' above 5.
            If extent.y > extent.x Then
                axis = 1
            End If

            If extent.z > extent.Values(axis) Then
                axis = 2
            End If

            Dim splitPos As Single = node.AABB.lowerBound.Values(axis) + extent.Values(axis) * 0.5

            Dim i As Integer = node.FirstTriIdx
            Dim j As Integer = i + node.TriCount - 1

            ' Centroids below splitPos stay left and i advances; others are swapped to j, which
            ' retreats, and the swapped-in entry is tested next at i.
            While (i <= j)

                If (FacetCentroid(TriIdx(i)).Values(axis) < splitPos) Then
                    i += 1
                Else
                    Dim swap As UInteger = TriIdx(i)
                    TriIdx(i) = TriIdx(j)
                    TriIdx(j) = swap

                    j -= 1
                End If
            End While

            ' Example: a run starting at 4 with 6 triangles that ends with i = 7 gives leftCount
            ' 3, so the children cover 4..6 and 7..9.
            Dim leftCount As Integer = i - node.FirstTriIdx

            ' If every centroid fell on one side, a child would be empty, so the node stays a
            ' leaf.
            If (leftCount = 0) OrElse (leftCount = node.TriCount) Then Exit Sub

            ' Children take adjacent slots, which IntersectBVH relies on when it visits LeftNode +
            ' 1.
            Dim leftChildIdx As Integer = m_nodeUsed
            m_nodeUsed += 1
            Dim rightChildIdx As Integer = m_nodeUsed
            m_nodeUsed += 1

            m_nodes(leftChildIdx).FirstTriIdx = node.FirstTriIdx
            m_nodes(leftChildIdx).TriCount = leftCount

            m_nodes(rightChildIdx).FirstTriIdx = i
            m_nodes(rightChildIdx).TriCount = node.TriCount - leftCount

            m_nodes(nodeIdx).LeftNode = leftChildIdx
            ' TriCount 0 makes IsLeaf false; the local copy still holds the original count.
            m_nodes(nodeIdx).TriCount = 0

            UpdateNodeBounds(leftChildIdx)
            UpdateNodeBounds(rightChildIdx)

            Subdivide(leftChildIdx)
            Subdivide(rightChildIdx)
        End Sub

        ''' <summary>
        ''' Start at node 0 with t above any expected distance, because only a nearer hit replaces t
        ''' and facetHit.
        ''' </summary>
        Public Sub IntersectBVH(ByVal ray As Ray, ByVal nodeIdx As UInteger, ByRef t As Double, ByRef facetHit As FacetDataModel)

            Dim node As BVHNode = m_nodes(nodeIdx)

            If Not IntersectAABB(ray, node.AABB, t) Then Return

            If node.IsLeaf Then
                For i As UInteger = 0 To node.TriCount - 1
                    IntersectTri(ray, m_BDM.Tessellation.Facets(TriIdx(node.FirstTriIdx + i)), t, facetHit)
                Next
            Else
                IntersectBVH(ray, node.LeftNode, t, facetHit)
                IntersectBVH(ray, node.LeftNode + 1, t, facetHit)

            End If

        End Sub

        ''' <summary>
        ''' Only the Boolean result of Collision.IsColliding is used; the box distance goes into
        ''' tBox and t is left untouched.
        ''' </summary>
        Private Function IntersectAABB(ByVal ray As Ray, ByVal aabb As AxisAlignBox, ByRef t As Double) As Boolean
            Dim tBox As Double
            Return Collision.IsColliding(aabb, ray, tBox)
        End Function

        ''' <summary>
        ''' Möller–Trumbore test: it solves for barycentric u and v and the ray distance, and
        ''' updates t and facetHit only on a nearer hit.
        ''' </summary>
        Public Sub IntersectTri(ByVal ray As Ray, ByVal facet As FacetDataModel, ByRef t As Double, ByRef facetHit As FacetDataModel)

            With m_BDM.Tessellation

                Dim edge1 As Vect = .Vertices(facet.VerticesIDs(1)) - .Vertices(facet.VerticesIDs(0))
                Dim edge2 As Vect = .Vertices(facet.VerticesIDs(2)) - .Vertices(facet.VerticesIDs(0))
                Dim h As Vect = ray.direction.CrossProduct(edge2)

                Dim a As Single = edge1.DotProduct(h)
                ' A near-zero determinant means the ray is parallel to the triangle's plane.
                If -0.0001F < a AndAlso a < 0.0001F Then Exit Sub

                Dim f As Single = 1.0F / a
                Dim s As Vect = ray.origin - .Vertices(facet.VerticesIDs(0))
                Dim u As Single = f * s.DotProduct(h)
                If u < 0.0F OrElse u > 1.0F Then Exit Sub

                Dim q As Vect = s.CrossProduct(edge1)
                Dim v As Single = f * ray.direction.DotProduct(q)

                ' A hit with u + v above 1 lies beyond the edge opposite the first vertex.
                If v < 0.0F OrElse u + v > 1.0F Then Exit Sub

                Dim tTemp As Single = f * edge2.DotProduct(q)
                ' Hits nearer than 0.0001 are ignored. Example: with t = 5, a hit at 3 replaces it
                ' but a hit at 7 does not.
                If tTemp > 0.0001F AndAlso tTemp < t Then
                    t = tTemp
                    facetHit = facet
                End If

            End With

        End Sub

    End Class

    Public Structure BVHNode
        Public AABB As AxisAlignBox
        ''' <summary>
        ''' The right child always sits at LeftNode + 1.
        ''' </summary>
        Public LeftNode As UInteger
        Public FirstTriIdx As UInteger
        Public TriCount As UInteger
        Public ReadOnly Property IsLeaf As Boolean
            Get
                Return (TriCount > 0)
            End Get
        End Property
    End Structure


End Namespace
