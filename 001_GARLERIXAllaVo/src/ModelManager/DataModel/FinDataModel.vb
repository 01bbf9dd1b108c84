' Holds a fin's vertex IDs, an edge flag, and an entity ID defaulting to -1.
Namespace ModelManager.DataModel

    Public Class FinDataModel

        Public Property EntityID As Integer = -1
        Public Property IsEdgeFin As Boolean = False
        Public Property VerticesIDs As New List(Of Integer)

    End Class

End Namespace
