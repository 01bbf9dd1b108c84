' Holds an edge's ID, body, co-edges, and vertex and fin IDs; CoEdges starts as Nothing.
Namespace ModelManager.DataModel

    Public Class EdgeDataModel

        Public Property ID As Integer = 1
        Public Property Body As BodyDataModel
        Public Property CoEdges As List(Of CoEdgeDataModel)
        Public Property VerticesIDs As New List(Of Integer)
        Public Property FinsIDs As New List(Of Integer)

    End Class

End Namespace
