' Holds a face's ID, body, loops, and the IDs of its tessellation facets.
Namespace ModelManager.DataModel

    Public Class FaceDataModel

        Public Property ID As Integer = 1
        Public Property Body As BodyDataModel
        Public Property Loops As New List(Of LoopDataModel)
        Public Property FacetsIDs As New List(Of Integer)

    End Class

End Namespace
