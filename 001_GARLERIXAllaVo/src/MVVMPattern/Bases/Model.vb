Imports System.ComponentModel.DataAnnotations

Namespace MVVMPattern.Bases
''' <summary>
''' Base model. It checks its own data annotations and returns every one that fails, so the view
''' model can turn them into messages.
''' </summary>
Public MustInherit Class Model
    Inherits NotifyPropertyChangedBaseObject

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Model"/> class.
    ''' </summary>
    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Validates all annotated properties of this model.
    ''' </summary>
    ''' <param name="context">The validation context; its instance is this model.</param>
    ''' <returns>The failed validations, each naming its property; empty when the model is valid.</returns>
    Public Overridable Function Validate(context As ValidationContext) As IEnumerable(Of ValidationResult)
        Dim results As New List(Of ValidationResult)
        Validator.TryValidateObject(Me, context, results, True)
        Return results
    End Function

End Class
End Namespace
