' Material type returned by the extensions, constructed from an array of doubles.
Namespace ModelManager.Converter.SOLIDWORKS
    Public Class MaterialBuilder
        Public Sub New(values As Double())
        End Sub
    End Class
End Namespace
