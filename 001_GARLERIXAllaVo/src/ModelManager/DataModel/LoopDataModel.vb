' A loop is an ordered list of co-edges held by a face.
Namespace ModelManager.DataModel

    Public Class LoopDataModel

        Public Property CoEdges As New List(Of CoEdgeDataModel)

    End Class

End Namespace
