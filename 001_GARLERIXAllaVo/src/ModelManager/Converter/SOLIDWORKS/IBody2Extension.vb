Imports System.Runtime.CompilerServices
Imports GARLERIX.AllaVo.ModelManager.DataModel
Imports SolidWorks.Interop.sldworks

Namespace ModelManager.Converter.SOLIDWORKS
    Public Module IBody2Extension
        Private SWFaceToFaceDM As Dictionary(Of IFace2, FaceDataModel)
        Private SWEdgeToEdgeDM As Dictionary(Of IEdge, EdgeDataModel)

        ''' <summary>
        ''' As a Private extension in a module, it can be called as body.GetTessellationEx() only
        ''' from code inside this module.
        ''' </summary>
        <Extension()> _
        Private Function GetTessellationEx(swbody As IBody2) As Tessellation
            Try
                Dim tess As Tessellation = swbody.GetTessellation(Nothing)
                If Object.Equals(tess, Nothing) Then Return Nothing
                ' Edge-fin and face-facet maps are needed to tie facets back to faces and fins to
                ' edges.
                tess.NeedEdgeFinMap = True
                tess.NeedErrorList = False
                tess.NeedFaceFacetMap = True
                ' Vertex parameters and normals are requested so each mesh vertex also carries its
                ' surface parameters and normal.
                tess.NeedVertexParams = True
                tess.NeedVertexNormal = True
                tess.ImprovedQuality = True
                tess.MatchType = 0
                ' All Need flags are set before Tessellate runs, because the mesh is built with
                ' them.
                If Not tess.Tessellate() Then
                    Return Nothing
                End If
                Return tess
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Module
End Namespace
