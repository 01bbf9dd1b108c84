' Groups a body's faces, edges and vertices with its tessellation; the lists start empty,
' Tessellation starts as Nothing.
Namespace ModelManager.DataModel

    Public Class BodyDataModel

        Public Property ID As Integer
        Public Property Faces As New List(Of FaceDataModel)
        Public Property Edges As New List(Of EdgeDataModel)
        Public Property Vertices As New List(Of VertexDataModel)
        Public Property Tessellation As TessellationDataModel

    End Class

End Namespace
