' Wraps a single Vect that holds one vertex's position.
Imports GARLERIX.Eagle

Namespace ModelManager.DataModel

    Public Class VertexDataModel

        Public Property Position As Vect

    End Class

End Namespace
