' Builds a bounding volume hierarchy of scene objects over one body model's triangles, edge fins
' and vertices, so that a ray can be tested against each item for picking. AddBDM takes the model
' and totals the item counts. BuildBVH then fills flat arrays of centers and index lists, boxes
' everything on this object and calls Subdivide. Subdivide splits each node at the middle of its
' box's longest axis by reordering the index arrays in place, so every node owns one contiguous
' slice of each array, and it passes small or unsplittable slices to CreateEntities. There each
' item becomes a child scene object with its own collider and a SelectionComponent, and the facet
' and fin colliders read vertex coordinates back through GetVertice on the root object.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.ModelManager.DataModel

Namespace ModelManager.SceneEngine_Toolkit
    Public Class BodyDataModel_BVHObject
        Inherits SceneObject

        ''' <summary>
        ''' The model whose tessellation every array and collider reads; AddBDM replaces it, and
        ''' BuildBVH does nothing while it is Nothing.
        ''' </summary>
        Private m_BDM As New BodyDataModel

        ''' <summary>
        ''' Triangle data: m_FacetCentroid is indexed by facet key, while m_TriIdx holds facet keys
        ''' and is reordered by Subdivide so each node's triangles sit in one contiguous range.
        ''' </summary>
        Private m_TriCount As Integer = 0
        Private m_TriIdx() As UInt32
        Private m_FacetCentroid() As Vect

        ''' <summary>
        ''' Fin data adds one level of indirection: m_FinCenter is indexed by slot (the order fins
        ''' are met across the model's edges), m_FinIdx maps a slot to its fin ID, and only
        ''' m_FinInter, a list of slots, is reordered during subdivision.
        ''' </summary>
        Private m_FinCount As Integer = 0
        Private m_FinIdx() As UInt32
        Private m_FinInter() As UInt32
        Private m_FinCenter() As Vect

        ''' <summary>
        ''' Vertex data: m_VertPosition follows the order of the model's Vertices list, and
        ''' m_VertIdx is the reorderable list of positions into it.
        ''' </summary>
        Private m_VertCount As Integer = 0
        Private m_VertIdx() As UInt32
        Private m_VertPosition() As Vect

        Public Property CheckFaces As Boolean = True
        Public Property CheckEdges As Boolean = True
        Public Property CheckVertices As Boolean = True

        ''' <summary>
        ''' Keeps the model and adds its facet, vertex and fin counts to the running totals that
        ''' BuildBVH uses to size its arrays; a Nothing argument changes nothing. Fins are counted
        ''' through each edge's FinsIDs, the same walk BuildBVH uses to fill the fin arrays.
        ''' </summary>
        Public Sub AddBDM(ByVal BDM As BodyDataModel)
            If BDM IsNot Nothing Then
                m_BDM = BDM

                m_TriCount += BDM.Tessellation.Facets.Count
                m_VertCount += BDM.Vertices.Count

                For Each E As EdgeDataModel In BDM.Edges
                    m_FinCount += E.FinsIDs.Count
                Next
            End If
        End Sub

        ''' <summary>
        ''' Must follow AddBDM, since every array size comes from its totals.
        ''' </summary>
        Public Sub BuildBVH()
            If m_BDM IsNot Nothing Then
                '------------------
                '  GENERATE FACE DATA ARRAY
                '------------------
                ReDim m_FacetCentroid(m_TriCount - 1)
                ReDim m_TriIdx(m_TriCount - 1)

                ' Facet keys are used directly as array indices, so they must run from 0 to the
                ' facet count minus 1. The centroid is the mean of the three corners, e.g. corners
                ' at x = 0, 3 and 6 give x = 3.
                For Each FD As KeyValuePair(Of Integer, FacetDataModel) In m_BDM.Tessellation.Facets
                    m_FacetCentroid(FD.Key) = (m_BDM.Tessellation.Vertices(FD.Value.VerticesIDs(0)) +
                                               m_BDM.Tessellation.Vertices(FD.Value.VerticesIDs(1)) +
                                               m_BDM.Tessellation.Vertices(FD.Value.VerticesIDs(2))) / 3

                    m_TriIdx(FD.Key) = FD.Key
                Next

                '------------------
                '  GENERATE FIN DATA ARRAY
                '------------------
                ReDim m_FinCenter(m_FinCount - 1)
                ReDim m_FinIdx(m_FinCount - 1)
                ReDim m_FinInter(m_FinCount - 1)

                ' C numbers fins in visiting order, so slot C holds the fin's midpoint and ID, and
                ' the slot permutation starts as the identity.
                Dim C As Integer = 0
                For Each E As EdgeDataModel In m_BDM.Edges
                    For Each FinID As Integer In E.FinsIDs
                        Dim Fin As FinDataModel = m_BDM.Tessellation.Fins(FinID)
                        m_FinCenter(C) = (m_BDM.Tessellation.Vertices(Fin.VerticesIDs(0)) +
                                          m_BDM.Tessellation.Vertices(Fin.VerticesIDs(1))) / 2
                        Fin = Nothing

                        m_FinIdx(C) = FinID
                        m_FinInter(C) = C
                        C += 1
                    Next
                Next

                '------------------
                '  GENERATE VERTICES DATA ARRAY
                '------------------
                ReDim m_VertPosition(m_VertCount - 1)
                ReDim m_VertIdx(m_VertCount - 1)

                C = 0
                ' Vertex positions here come from the model's Vertices list, while facets and fins
                ' read their corners from Tessellation.Vertices.
                For Each V As VertexDataModel In m_BDM.Vertices
                    m_VertPosition(C) = V.Position
                    m_VertIdx(C) = C
                    C += 1
                Next

                '------------------
                '  BUILD BVH
                '------------------
                UpdateCollider(Me, 0, m_TriCount, 0, m_FinCount, 0, m_VertCount)
                ' Subdivide reads the box that UpdateCollider has just placed on this object, so
                ' the two calls must stay in this order.
                Subdivide(Me, 0, m_TriCount, 0, m_FinCount, 0, m_VertCount)
            End If
        End Sub

        ''' <summary>
        ''' Places a box collider on so that encloses every corner of the triangles, both ends of
        ''' the fins and the vertex points in the given slices. Each slice is read through the
        ''' reordered index arrays, so the box matches whatever order Subdivide has left them in.
        ''' </summary>
        Private Sub UpdateCollider(ByRef so As SceneObject,
                                   ByVal FirstTriIdx As UInt32, ByVal TriCount As UInt32,
                                   ByVal FirstFinIdx As UInt32, ByVal FinCount As UInt32,
                                   ByVal FirstVertIdx As UInt32, ByVal VertCount As UInt32)

            ' Min* and Max* start at the extreme doubles so the first item sets them. With no
            ' items the box stays inverted, with lower above upper.
            Dim MinX As Double = Double.MaxValue
            Dim MinY As Double = Double.MaxValue
            Dim MinZ As Double = Double.MaxValue

            Dim MaxX As Double = Double.MinValue
            Dim MaxY As Double = Double.MinValue
            Dim MaxZ As Double = Double.MinValue

            For I As Integer = 0 To TriCount - 1
                Dim TriID As UInt32 = m_TriIdx(FirstTriIdx + I)
                Dim Facet As FacetDataModel = m_BDM.Tessellation.Facets(TriID)

                With m_BDM.Tessellation
                    MinX = Eagle.Math.Min(MinX, .Vertices(Facet.VerticesIDs(0)).x, .Vertices(Facet.VerticesIDs(1)).x, .Vertices(Facet.VerticesIDs(2)).x)
                    MinY = Eagle.Math.Min(MinY, .Vertices(Facet.VerticesIDs(0)).y, .Vertices(Facet.VerticesIDs(1)).y, .Vertices(Facet.VerticesIDs(2)).y)
                    MinZ = Eagle.Math.Min(MinZ, .Vertices(Facet.VerticesIDs(0)).z, .Vertices(Facet.VerticesIDs(1)).z, .Vertices(Facet.VerticesIDs(2)).z)

                    MaxX = Eagle.Math.Max(MaxX, .Vertices(Facet.VerticesIDs(0)).x, .Vertices(Facet.VerticesIDs(1)).x, .Vertices(Facet.VerticesIDs(2)).x)
                    MaxY = Eagle.Math.Max(MaxY, .Vertices(Facet.VerticesIDs(0)).y, .Vertices(Facet.VerticesIDs(1)).y, .Vertices(Facet.VerticesIDs(2)).y)
                    MaxZ = Eagle.Math.Max(MaxZ, .Vertices(Facet.VerticesIDs(0)).z, .Vertices(Facet.VerticesIDs(1)).z, .Vertices(Facet.VerticesIDs(2)).z)
                End With
            Next
            For I As Integer = 0 To FinCount - 1
                ' Fins go through two lookups: the slot from m_FinInter, then the fin ID from
                ' m_FinIdx.
                Dim FinID As UInt32 = m_FinIdx(m_FinInter(FirstFinIdx + I))
                Dim Fin As FinDataModel = m_BDM.Tessellation.Fins(FinID)

                With m_BDM.Tessellation
                    MinX = Eagle.Math.Min(MinX, .Vertices(Fin.VerticesIDs(0)).x, .Vertices(Fin.VerticesIDs(1)).x)
                    MinY = Eagle.Math.Min(MinY, .Vertices(Fin.VerticesIDs(0)).y, .Vertices(Fin.VerticesIDs(1)).y)
                    MinZ = Eagle.Math.Min(MinZ, .Vertices(Fin.VerticesIDs(0)).z, .Vertices(Fin.VerticesIDs(1)).z)

                    MaxX = Eagle.Math.Max(MaxX, .Vertices(Fin.VerticesIDs(0)).x, .Vertices(Fin.VerticesIDs(1)).x)
                    MaxY = Eagle.Math.Max(MaxY, .Vertices(Fin.VerticesIDs(0)).y, .Vertices(Fin.VerticesIDs(1)).y)
                    MaxZ = Eagle.Math.Max(MaxZ, .Vertices(Fin.VerticesIDs(0)).z, .Vertices(Fin.VerticesIDs(1)).z)
                End With
            Next
            For I As Integer = 0 To VertCount - 1
                Dim VertID As UInt32 = m_VertIdx(FirstVertIdx + I)
                ' m_VertIdx holds positions into m_VertPosition, so no model lookup is needed.
                Dim Vertex As Vect = m_VertPosition(VertID)

                With m_BDM.Tessellation
                    MinX = Eagle.Math.Min(MinX, Vertex.x, Vertex.x)
                    MinY = Eagle.Math.Min(MinY, Vertex.y, Vertex.y)
                    MinZ = Eagle.Math.Min(MinZ, Vertex.z, Vertex.z)

                    MaxX = Eagle.Math.Max(MaxX, Vertex.x, Vertex.x)
                    MaxY = Eagle.Math.Max(MaxY, Vertex.y, Vertex.y)
                    MaxZ = Eagle.Math.Max(MaxZ, Vertex.z, Vertex.z)
                End With
            Next

            ' The node's box is kept as its collider, which is where Subdivide later fetches it
            ' from.
            Dim Col As BoxCollider = so.CreateCollider(Of BoxCollider)
            Col.AABB = New AxisAlignBox(MinX, MinY, MinZ, MaxX, MaxY, MaxZ)
        End Sub

        Private Sub Subdivide(ByRef so As SceneObject,
                              ByVal FirstTriIdx As UInt32, ByVal TriCount As UInt32,
                              ByVal FirstFinIdx As UInt32, ByVal FinCount As UInt32,
                              ByVal FirstVertIdx As UInt32, ByVal VertCount As UInt32)

            ' A node with two or fewer triangles becomes a leaf that holds all of its triangles,
            ' fins and vertices.
            If TriCount <= 2 Then
                CreateEntities(so, FirstTriIdx, TriCount, FirstFinIdx, FinCount, FirstVertIdx, VertCount)
                Exit Sub
            End If

            Dim Col As BoxCollider = so.GetCollider

            ' Picks the longest box side. With extents (4, 2, 6), the y test fails and z beats x,
            ' so Axis is 2 and SplitPos is the lower z plus 3.
            Dim E As Vect = Col.AABB.upperBound - Col.AABB.lowerBound
            Dim Axis As Integer = 0
            If (E.y > E.x) Then Axis = 1
            If (E.z > E(Axis)) Then Axis = 2
            Dim SplitPos As Single = Col.AABB.lowerBound(Axis) + E(Axis) * 0.5

            '------------------
            '  Subdivide Facets
            '------------------
            Dim i As Integer = FirstTriIdx
            ' Two-pointer partition: items whose centroid lies below SplitPos stay at the front,
            ' and the others are swapped to the back while j moves down without advancing i, so
            ' the swapped-in item is tested next. When the loop ends, i is the first index of the
            ' right half.
            Dim j As Integer = i + TriCount - 1
            While i <= j
                If m_FacetCentroid(m_TriIdx(i))(Axis) < SplitPos Then
                    i += 1
                Else
                    Dim swap As UInt32 = m_TriIdx(i)
                    m_TriIdx(i) = m_TriIdx(j)
                    m_TriIdx(j) = swap
                    j -= 1
                End If
            End While

            '------------------
            '  Subdivide Fins
            '------------------
            Dim l As Integer = FirstFinIdx
            ' Fins are partitioned by their midpoints, swapping only slot numbers in m_FinInter.
            ' The three partitions are independent, so a fin may land on a different side from the
            ' triangles around it.
            j = l + FinCount - 1
            While l <= j
                If m_FinCenter(m_FinInter(l))(Axis) < SplitPos Then
                    l += 1
                Else
                    Dim swap As UInt32 = m_FinInter(l)
                    m_FinInter(l) = m_FinInter(j)
                    m_FinInter(j) = swap
                    j -= 1
                End If
            End While

            '------------------
            '  Subdivide Vertices
            '------------------
            Dim k As Integer = FirstVertIdx
            ' Vertices are split by position in the same way, so k ends as the first index of the
            ' right half.
            j = k + VertCount - 1
            While k <= j
                If m_VertPosition(m_VertIdx(k))(Axis) < SplitPos Then
                    k += 1
                Else
                    Dim swap As UInt32 = m_VertIdx(k)
                    m_VertIdx(k) = m_VertIdx(j)
                    m_VertIdx(j) = swap
                    j -= 1
                End If
            End While

            Dim leftTriCount As Integer = i - FirstTriIdx
            Dim leftFinCount As Integer = l - FirstFinIdx
            Dim leftVertCount As Integer = k - FirstVertIdx

            ' Only the triangle split decides whether to stop. If every centroid fell on one side,
            ' for instance all at the same coordinate, splitting again would repeat the same node,
            ' so it becomes a leaf with its whole slices.
            If (leftTriCount = 0) OrElse (leftTriCount = TriCount) Then
                CreateEntities(so, FirstTriIdx, TriCount, FirstFinIdx, FinCount, FirstVertIdx, VertCount)
                Exit Sub
            End If

            Dim SoChildLeft As New SceneObject
            Dim SoChildRight As New SceneObject

            ' The right slices start where each partition ended (i, l, k) and take the remaining
            ' counts. Boxes are made before recursing because each child's Subdivide reads its own
            ' box.
            UpdateCollider(SoChildLeft, FirstTriIdx, leftTriCount, FirstFinIdx, leftFinCount, FirstVertIdx, leftVertCount)
            UpdateCollider(SoChildRight, i, TriCount - leftTriCount, l, FinCount - leftFinCount, k, VertCount - leftVertCount)
            so.AddChild(SoChildLeft)
            so.AddChild(SoChildRight)

            Call Subdivide(SoChildLeft, FirstTriIdx, leftTriCount, FirstFinIdx, leftFinCount, FirstVertIdx, leftVertCount)
            Call Subdivide(SoChildRight, i, TriCount - leftTriCount, l, FinCount - leftFinCount, k, VertCount - leftVertCount)
        End Sub

        ''' <summary>
        ''' Turns each item in a leaf's slices into a child scene object with a pickable collider.
        ''' Facets and fins keep model IDs for their corners, while vertices become spheres of
        ''' radius 0.001 around their position.
        ''' </summary>
        Private Sub CreateEntities(ByRef so As SceneObject,
                                   ByVal FirstTriIdx As UInt32, ByVal TriCount As UInt32,
                                   ByVal FirstFinIdx As UInt32, ByVal FinCount As UInt32,
                                   ByVal FirstVertIdx As UInt32, ByVal VertCount As UInt32)

            For I As Integer = 0 To TriCount - 1
                Dim SoChild As New SceneObject

                With SoChild.CreateCollider(Of FacetCollider)
                    ' Only the vertex IDs are copied onto the collider, so it looks up corner
                    ' coordinates at test time.
                    .VerticesIDs = m_BDM.Tessellation.Facets(m_TriIdx(FirstTriIdx + I)).VerticesIDs
                    .FaceID = m_BDM.Tessellation.Facets(m_TriIdx(FirstTriIdx + I)).FaceID
                End With
                SoChild.CreateComponent(Of SelectionComponent)

                so.AddChild(SoChild)
            Next

            For I As Integer = 0 To FinCount - 1
                Dim SoChild As New SceneObject

                With SoChild.CreateCollider(Of FinCollider)
                    .VerticesIDs = m_BDM.Tessellation.Fins(m_FinIdx(m_FinInter(FirstFinIdx + I))).VerticesIDs
                    ' The fin's EntityID is stored as EdgeID.
                    .EdgeID = m_BDM.Tessellation.Fins(m_FinIdx(m_FinInter(FirstFinIdx + I))).EntityID
                End With
                SoChild.CreateComponent(Of SelectionComponent)

                so.AddChild(SoChild)
            Next

            For I As Integer = 0 To VertCount - 1
                Dim SoChild As New SceneObject

                With SoChild.CreateCollider(Of SphereCollider)
                    .sphere = New Sphere(m_VertPosition(m_VertIdx(FirstVertIdx + I)), 0.001)
                End With
                SoChild.CreateComponent(Of SelectionComponent)

                so.AddChild(SoChild)
            Next

        End Sub

        ''' <summary>
        ''' Looks up a tessellation vertex by ID. The colliders call it on their root scene object,
        ''' which must therefore be of this type.
        ''' </summary>
        Friend Function GetVertice(ByVal ID As Integer) As Vect
            Return m_BDM.Tessellation.Vertices(ID)
        End Function

        ''' <summary>
        ''' Ray-triangle test for one facet, with corners fetched at test time through the root
        ''' object.
        ''' </summary>
        Public Class FacetCollider
            Inherits Collider

            Public Overrides ReadOnly Property BoundingBox As AxisAlignBox
                Get

                End Get
            End Property

            ''' <summary>
            ''' IDs into the tessellation vertices; only the first three are read.
            ''' </summary>
            Public VerticesIDs As List(Of Integer)
            Public FaceID As Integer

            ''' <summary>
            ''' Solves for the barycentric u and v and the distance t, using one reciprocal of the
            ''' determinant D·(e1×e2) shared by all three.
            ''' </summary>
            Protected Overrides Function _isColliding(ray As Ray, Optional ByRef out_travel As Double = 0) As Boolean
                Dim CurSO As BodyDataModel_BVHObject = Me.SceneObjectRef.RootSceneObject

                ' Find vectors for two edges sharing vert0
                Dim vert0 As Vect = CurSO.GetVertice(VerticesIDs(1)) - CurSO.GetVertice(VerticesIDs(0))
                Dim vert1 As Vect = CurSO.GetVertice(VerticesIDs(2)) - CurSO.GetVertice(VerticesIDs(0))

                ' Begin calculating determinant - also used to calculate U parameter
                Dim P As Vect = ray.origin - CurSO.GetVertice(VerticesIDs(0))
                Dim C As Vect = vert0.CrossProduct(vert1)
                Dim Q As Vect = P.CrossProduct(ray.direction)

                Dim TempIV As Single = (1 / ray.direction.DotProduct(C)) ' Dot Product = Determinant
                ' Calculate U parameter and test bound
                Dim u As Single = -TempIV * (Q.DotProduct(vert1))
                ' Calculate V parameter and test bound
                Dim v As Single = TempIV * (Q.DotProduct(vert0))
                ' Calculate travel DISTANCE
                Dim t As Single = -TempIV * (C.DotProduct(P))

                ' A hit must fall inside the triangle and ahead of the origin: u = 0.2, v = 0.3
                ' passes, while u = 0.7, v = 0.4 sums to 1.1 and misses. A ray parallel to the plane
                ' gives NaN or infinite values, which fail these tests.
                If Not ((u >= 0.0F) AndAlso (v >= 0.0F) AndAlso
                   ((u + v) <= 1.0F) AndAlso (t >= 0.0F)) Then
                    t = -1.0F
                    Return False
                End If

                out_travel = t
                Return True
            End Function

        End Class

        ''' <summary>
        ''' Tests a ray against a thin capsule of radius Range around the fin's segment: a cylinder
        ''' between the two ends, capped by a sphere at each end.
        ''' </summary>
        Public Class FinCollider
            Inherits Collider

            Public Overrides ReadOnly Property BoundingBox As AxisAlignBox
                Get

                End Get
            End Property

            Public VerticesIDs As List(Of Integer)
            Public EdgeID As Integer

            Protected Overrides Function _isColliding(ray As Ray, Optional ByRef out_travel As Double = 0) As Boolean
                out_travel = 0.0

                ' The root scene object is cast to this outer type to read vertices, as in
                ' FacetCollider.
                Dim CurSO As BodyDataModel_BVHObject = Me.SceneObjectRef.RootSceneObject

                Dim Range As Double = 0.0005

                Dim ndotn As Double
                Dim vdotn As Double
                Dim ov As Vect
                Dim a, b, c, disc As Double

                ' edge vector
                Dim n As Vect = (CurSO.GetVertice(VerticesIDs(1)) - CurSO.GetVertice(VerticesIDs(0)))
                ' origin to start of edge
                ov = ray.origin - CurSO.GetVertice(VerticesIDs(0))
                ' n dot n
                ndotn = n.DotProduct(n)
                ' v dot n
                vdotn = n.DotProduct(ray.direction)
                ' ov dot n
                Dim ovdotn As Double = n.DotProduct(ov)
                ' origin dot v
                Dim ovdotv As Double = ov.DotProduct(ray.direction)
                ' origin dot origin
                Dim ovdoto As Double = ov.DotProduct(ov)

                ' These are the quadratic terms for the infinite cylinder around the edge, all
                ' scaled by n·n. They take the ray direction's length as 1.
                a = ndotn - (vdotn * vdotn)
                b = ndotn * ovdotv - ovdotn * vdotn
                c = ndotn * ovdoto - ovdotn * ovdotn - (Range * Range * ndotn)
                disc = b * b - (a * c)

                If (disc >= 0.0) Then
                    ' The smaller root is the nearer cylinder hit. Example: for the edge
                    ' (0,0,0)-(1,0,0) and a ray from (0.5,0,1) heading (0,0,-1), a = 1, b = -1,
                    ' disc = 2.5e-7 and travel = 0.9995, just short of the edge.
                    Dim travel As Double = (-b - System.Math.Sqrt(disc)) / a

                    ' intersection point is the closest end
                    Dim l = ovdotn + travel * vdotn

                    ' l is the hit's projection onto the edge times the edge length, so 0 < l <
                    ' n·n means the hit lies between the ends; the example gives l = 0.5, inside 0
                    ' to 1.
                    If (l > 0.0) AndAlso (l < ndotn) Then
                        out_travel = travel
                        Return travel >= 0.0
                    Else
                        ' first end point not an intersection
                        ' pick closest end and intersect
                        Dim nv As Vect = IIf(l <= 0.0, ov, ray.origin - CurSO.GetVertice(VerticesIDs(1))) 'start: ov., end: endpoint-ray.origin
                        ' Otherwise the ray is tested against the end sphere nearest the hit,
                        ' using ov for the start or the origin minus the end vertex for the end;
                        ' this quadratic also takes a unit direction.
                        b = ray.direction.DotProduct(nv)
                        c = nv.DotProduct(nv) - (Range * Range)
                        disc = b * b - c

                        ' A tangent hit, where disc is exactly zero, counts as a miss here, unlike
                        ' in the cylinder test.
                        If (disc > 0.0) Then
                            out_travel = -b - System.Math.Sqrt(disc)
                            Return out_travel >= 0.0
                        End If
                    End If
                End If

                ' A ray that misses both the cylinder and the chosen end sphere reaches here with
                ' out_travel still 0.
                Return False
            End Function

        End Class

    End Class
End Namespace
