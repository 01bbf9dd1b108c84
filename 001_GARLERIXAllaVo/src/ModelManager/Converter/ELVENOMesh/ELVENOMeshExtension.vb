' Converts between the flat array of doubles that a TelvaBex ELVENOMesh exchanges through
' WritetoVARIANT and ReadfromVARIANT and the tessellated body data model. ToBodyDataModelEx reads
' the array twice. The first pass creates vertices, facets, three fins per facet and one face per
' distinct face ID. The second pass needs every facet to exist, and rereads each fin's
' neighbouring facet to group fins lying between two faces into edges. A Storer then orders each
' edge's fins into a vertex chain, and ToELVENOMeshEx writes one face back in the same layout with
' local numbering.
Imports System.Runtime.CompilerServices
Imports GARLERIX.AllaVo.ModelManager.DataModel
Imports TelvaBex

Namespace ModelManager.Converter.ELVENOMesh
    Public Module ELVENOMeshExtension
        ''' <summary>
        ''' Returns Nothing for a null mesh, a failed export or a null array.
        ''' </summary>
        <Extension()> _
        Public Function ToBodyDataModelEx(mesh As TelvaBex.ELVENOMesh) As BodyDataModel
            If Object.Equals(mesh, Nothing) Then Return Nothing
            Dim data As Object = Nothing
            ' DirectCast needs the exported value to be a Double array; any other type throws
            ' instead of returning Nothing.
            If mesh.WritetoVARIANT(data) = False Then Return Nothing
            Dim values As Double() = DirectCast(data, Double())
            If values Is Nothing Then Return Nothing

            Dim dmBody As BodyDataModel = New BodyDataModel
            Dim dmTess As TessellationDataModel = New TessellationDataModel
            dmBody.Tessellation = dmTess
            ' Slot 0 holds the stride and slot 1 the vertex count; vertex IDs are given as 0, 1, 2
            ' and so on in array order.
            Dim stride As Integer = values(0)
            Dim nbVertex As Integer = values(1)
            Dim id As Integer = 0
            'ищем coordx, coordy, coordz, cosu, cosv, cosn, flag
            Dim index As Integer = 2
            ' With a stride above 1, each vertex takes four slots: three coordinates and a value
            ' that, when exactly 1, also adds a body vertex at that position. Otherwise a vertex
            ' takes three slots, so for 2 vertices the facet count sits at slot 2 + 2*4 = 10 or 2
            ' + 2*3 = 8.
            If stride > 1 Then
                For VertexIndex As Integer = 0 To nbVertex - 1
                    'reading vertex
                    dmTess.Vertices.Add(id, New Eagle.Vect(values(index), values(index + 1), values(index + 2)))
                    index += 3
                    If values(index) = 1 Then
                        Dim VertexDM As New VertexDataModel
                        VertexDM.Position = dmTess.Vertices(id)
                        dmBody.Vertices.Add(VertexDM)
                    End If
                    index += 1
                    id += 1
                Next
            Else
                For VertexIndex As Integer = 0 To nbVertex - 1
                    'reading vertex
                    dmTess.Vertices.Add(id, New Eagle.Vect(values(index), values(index + 1), values(index + 2)))
                    id += 1
                    index += 3
                Next
            End If
            'ici index pointe sur nbFacets
            Dim indexInVector As Integer = index
            Dim nbFacets As Double = values(index)
            index += 1
            Dim map As New Dictionary(Of Integer, FaceDataModel)
            Dim MapFace2Edge As New Dictionary(Of String, EdgeDataModel)
            Dim Vertices(2) As Integer
            Dim Finz(2) As Integer
            Dim iFin As Integer = 0
            Dim iEdge As Integer = 0
            Dim key1 As String = String.Empty
            Dim key2 As String = String.Empty
            ' Each corner block is a vertex ID, a marker and the neighbouring facet: three slots,
            ' or six when the marker is 1. A facet marker then takes one slot, or ten when it is
            ' 1, followed by the face ID. With no markers set, a facet spans 3*3 + 1 + 1 = 11
            ' slots, the size ToELVENOMeshEx writes.
            For indexFacet As Integer = 0 To nbFacets - 1
                For i As Integer = 0 To 2
                    Vertices(i) = values(index)
                    If values(index + 1) = 1.0 Then 'next is vertexflag
                        index += 5  'skip flags
                    Else
                        index += 2
                    End If
                    index += 1
                Next
                If values(index) = 1.0 Then 'next is vertexflag
                    index += 10  'skip flags
                Else
                    index += 1
                End If
                ' Facets are keyed by their running index, which is the number the neighbour slots
                ' refer to in the second pass.
                Dim faceId As Integer = values(index)
                index += 1
                Dim facet As New FacetDataModel
                facet.FaceID = faceId
                facet.VerticesIDs.Add(Vertices(0))
                facet.VerticesIDs.Add(Vertices(1))
                facet.VerticesIDs.Add(Vertices(2))
                dmTess.Facets.Add(indexFacet, facet)
                ' Fin i runs from corner i to corner i+1, wrapping to corner 0. Fin IDs are
                ' consecutive, so facet n owns fins 3n, 3n+1 and 3n+2, an order the second pass
                ' and ToELVENOMeshEx rely on. EntityID starts as the face ID and is replaced by
                ' the edge ID for fins that end up on an edge.
                For i As Integer = 0 To 2
                    Dim fin As New FinDataModel
                    fin.EntityID = faceId
                    fin.VerticesIDs.Add(Vertices(i Mod 3))
                    fin.VerticesIDs.Add(Vertices((i + 1) Mod 3))
                    facet.FinsIDs.Add(iFin)
                    dmTess.Fins.Add(iFin, fin)
                    iFin += 1
                Next
                ' One face per distinct face ID, in first-seen order; the map finds it again for
                ' later facets.
                Dim face As FaceDataModel = Nothing
                If Not map.Keys.Contains(faceId) Then
                    face = New FaceDataModel With {.ID = faceId}
                    dmBody.Faces.Add(face)
                    face.Body = dmBody
                    map.Add(faceId, face)
                Else
                    face = map.Item(faceId)
                End If
                face.FacetsIDs.Add(indexFacet)
            Next
            'passage au second tour des facettes
            index = indexInVector + 1
            'initialisation pour itération des fins
            iFin = 0
            For indexFacet As Integer = 0 To nbFacets - 1
                For i As Integer = 0 To 2
                    If values(index + 1) = 1.0 Then
                        index += 5
                    Else
                        index += 2
                    End If
                    Finz(i) = values(index)
                    index += 1
                Next
                If values(index) = 1.0 Then
                    index += 10  'skip flags
                Else
                    index += 1
                End If
                Dim faceID As Integer = values(index)
                index += 1
                For i As Integer = 0 To 2
                    Dim fin As FinDataModel = dmTess.Fins.Item(iFin)
                    ' A neighbour of -1 marks a boundary fin, which is flagged but joins no edge;
                    ' a neighbour in the same face leaves the fin interior.
                    If Finz(i) = -1 Then
                        fin.IsEdgeFin = True
                    ElseIf dmTess.Facets.Item(Finz(i)).FaceID <> faceID Then
                        ' Both key orders map to one edge, so fins on either side of the border
                        ' between faces 3 and 7 share it. Face 3's fin builds "7_3" and also
                        ' registers "3_7", which face 7's fin then finds. Edge IDs count up from
                        ' 0.
                        key1 = String.Format("{0}_{1}", dmTess.Facets.Item(Finz(i)).FaceID, faceID)
                        key2 = String.Format("{1}_{0}", dmTess.Facets.Item(Finz(i)).FaceID, faceID)
                        Dim edge As EdgeDataModel = Nothing
                        If MapFace2Edge.Keys.Contains(key1) Then
                            edge = MapFace2Edge.Item(key1)
                        Else
                            edge = New EdgeDataModel With {.ID = iEdge}
                            iEdge += 1
                            fin.IsEdgeFin = True
                            dmBody.Edges.Add(edge)
                            edge.Body = dmBody
                            MapFace2Edge.Add(key1, edge)
                            MapFace2Edge.Add(key2, edge)
                        End If
                        edge.FinsIDs.Add(iFin)
                    End If
                    iFin += 1
                Next
            Next

            'traitement des arêtes
            Dim Store As New SOLIDWORKS.Storer(dmTess.Vertices.Count)
            For Each edgeDM As EdgeDataModel In dmBody.Edges
                Store.Clear()
                ' Every fin of the edge is flagged and takes the edge ID as its entity, and its
                ' start and end vertices become one link in the Storer.
                For Each fin As Integer In edgeDM.FinsIDs
                    dmTess.Fins.Item(fin).IsEdgeFin = True
                    dmTess.Fins.Item(fin).EntityID = edgeDM.ID
                    Dim range As Integer() = dmTess.Fins.Item(fin).VerticesIDs.ToArray()
                    Store.Add(range(0), range(1))
                Next
                ' Walks the chain from its start. GetNext returns its argument at an open end,
                ' which ends the loop. On a closed loop the walk stops on reaching the start
                ' again, so that vertex appears at both ends of the list, for example 1, 2, 3, 1.
                Dim first As Integer = Store.GetFirst()
                Dim firstorig As Integer = first
                Dim second As Integer = Store.GetNext(first)
                edgeDM.VerticesIDs.Clear()
                edgeDM.VerticesIDs.Add(first)
                Do While first <> second
                    first = second
                    edgeDM.VerticesIDs.Add(first)
                    If first = firstorig Then
                        Exit Do
                    End If
                    second = Store.GetNext(first)
                Loop
                ' Each edge adds one body vertex, at the position of its chain's first vertex.
                Dim VertexDM As New VertexDataModel
                VertexDM.Position = dmTess.Vertices.Item(firstorig)
                dmBody.Vertices.Add(VertexDM)
            Next
            Return dmBody
        End Function

        ''' <summary>
        ''' Writes a single face as an ELVENOMesh array and returns Nothing when ReadfromVARIANT
        ''' rejects it. Vertices are renumbered by their first-seen position across the face's
        ''' facets.
        ''' </summary>
        <Extension()> _
        Public Function ToELVENOMeshEx(FaceDM As FaceDataModel) As TelvaBex.ELVENOMesh
            Dim VertexIds As New List(Of Integer)
            Dim nbvertex As Integer = 0
            For Each IdFacet As Integer In FaceDM.FacetsIDs
                Dim Facet As FacetDataModel = FaceDM.Body.Tessellation.Facets.Item(IdFacet)
                For Each VertexID As Integer In Facet.VerticesIDs
                    If Not VertexIds.Contains(VertexID) Then
                        VertexIds.Add(VertexID)
                        nbvertex += 1
                    End If
                Next
            Next

            ' 2 header slots, 3 per vertex, 1 for the facet count, 11 per facet and 2 trailing
            ' zeros; a face with 4 vertices and 2 facets needs 5 + 12 + 22 = 39 slots.
            Dim values(5 + 3 * VertexIds.Count + 11 * FaceDM.FacetsIDs.Count - 1) As Object
            Dim index As Integer = 0
            ' Stride 1 selects the three-slot vertex layout when ToBodyDataModelEx reads the
            ' array.
            values(index) = 1 'stride
            index += 1
            values(index) = VertexIds.Count
            index += 1
            For Each Id As Integer In VertexIds
                Dim vect As Eagle.Vect = FaceDM.Body.Tessellation.Vertices.Item(Id)
                values(index) = vect.x
                index += 1
                values(index) = vect.y
                index += 1
                values(index) = vect.z
                index += 1
            Next
            values(index) = FaceDM.FacetsIDs.Count
            index += 1
            For Each IdFacet As Integer In FaceDM.FacetsIDs
                Dim Facet As FacetDataModel = FaceDM.Body.Tessellation.Facets.Item(IdFacet)
                Dim counterVertices As Integer = 0
                ' Each corner writes its local vertex index, a 0 marker so the short corner form
                ' is read, and the neighbour across the fin at the same position, since fin k
                ' starts at vertex k.
                For Each VertexID As Integer In Facet.VerticesIDs
                    values(index) = VertexIds.IndexOf(VertexID)
                    index += 1
                    values(index) = 0
                    index += 1
                    If FaceDM.Body.Tessellation.Fins.Item(Facet.FinsIDs.Item(counterVertices)).IsEdgeFin Then
                        values(index) = -1
                        index += 1
                    Else
                        ' The neighbour: the face's other facet holding both ends of the fin, by output position.
                        Dim finVertices = FaceDM.Body.Tessellation.Fins.Item(Facet.FinsIDs.Item(counterVertices)).VerticesIDs
                        ' FindIndex gives -1 when no other facet of this face holds both ends,
                        ' which reads back as a boundary fin.
                        values(index) = FaceDM.FacetsIDs.FindIndex(Function(f) f <> IdFacet AndAlso finVertices.All(Function(v) FaceDM.Body.Tessellation.Facets.Item(f).VerticesIDs.Contains(v)))
                        index += 1
                    End If
                    counterVertices += 1
                Next
                ' A 0 facet marker keeps the facet block to one slot before the face ID.
                values(index) = 0
                index += 1
                values(index) = FaceDM.ID
                index += 1
            Next
            ' Two trailing zeros close the array, as counted in its size.
            values(index) = 0
            index += 1
            values(index) = 0

            Dim mesh As TelvaBex.ELVENOMesh = New TelvaBex.ELVENOMesh()
            If Not mesh.ReadfromVARIANT(values) Then Return Nothing
            Return mesh
        End Function
    End Module
End Namespace
