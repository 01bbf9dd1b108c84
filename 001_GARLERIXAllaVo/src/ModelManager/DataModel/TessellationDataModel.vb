' Stores facets, fins and vertex positions in dictionaries keyed by integer ID, so facets and fins
' refer to vertices through these keys.
Imports GARLERIX.Eagle

Namespace ModelManager.DataModel

    Public Class TessellationDataModel

        Public Property Facets As New Dictionary(Of Integer, FacetDataModel)
        Public Property Fins As New Dictionary(Of Integer, FinDataModel)
        Public Property Vertices As New Dictionary(Of Integer, Vect)

    End Class

End Namespace
