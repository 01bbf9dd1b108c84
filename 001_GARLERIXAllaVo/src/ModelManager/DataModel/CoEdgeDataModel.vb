' Ties one edge to one face and links to another co-edge.
Namespace ModelManager.DataModel

    Public Class CoEdgeDataModel

        Public Property Edge As EdgeDataModel
        Public Property [Next] As CoEdgeDataModel
        Public Property Face As FaceDataModel

    End Class

End Namespace
