' Declares a class whose only member is an empty public constructor.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.Eagle_Toolkit
Imports GARLERIX.AllaVo.Hierarchy
Public Class StaticMeshSelection

    Public Sub New()

    End Sub

End Class
