' Describes one selected scene entity by selection type, numeric ID, optional description and
' status, with ToString giving its display label.
Namespace SceneSelection
Public Class SceneSelectionItem

    Public Sub New()
        ' With no description, ToString falls back to a label generated from type and ID.
        Description = Nothing
    End Sub

    Public Property SelectionType() As SelectionType_e
    Public Property ID() As Int32
    Public Property Description() As String
    Public Property Status() As ItemStatus_e


    Public Overrides Function ToString() As String
        Dim result As String = String.Empty

        ' A non-empty description takes priority. Otherwise Faces with ID 12 gives "Face 12", and
        ' any type other than edges, faces or vertices gives "Entity 12".
        If Not String.IsNullOrEmpty(Description) Then
            Return Description
        Else
            Select Case SelectionType
                Case SceneSelection.SelectionType_e.Edges
                    result = String.Format("Edge {0}", ID)
                Case SceneSelection.SelectionType_e.Faces
                    result = String.Format("Face {0}", ID)
                Case SceneSelection.SelectionType_e.Vertices
                    result = String.Format("Vertex {0}", ID)
                Case Else
                    result = String.Format("Entity {0}", ID)
            End Select

            Return result
        End If
    End Function
End Class
End Namespace
