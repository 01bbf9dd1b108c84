' One tessellation triangle; DataModel_BVH reads its first three VerticesIDs as
' Tessellation.Vertices keys.
Namespace ModelManager.DataModel

    Public Class FacetDataModel

        Public Property FaceID As Integer = -1
        Public Property FinsIDs As New List(Of Integer)
        Public Property VerticesIDs As New List(Of Integer)

    End Class

End Namespace
