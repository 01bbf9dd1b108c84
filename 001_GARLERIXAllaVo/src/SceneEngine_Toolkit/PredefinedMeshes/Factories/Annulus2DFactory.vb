' Gives a flat annulus fixed, shared radii of 80 and 85, and gives the base MeshFactory the
' bounding box that encloses the outer circle.
Imports GARLERIX.Eagle
Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
Partial Public Class Annulus2DFactory
    Inherits MeshFactory

    Private Shared _InnerRadius As Double = 80
    Private Shared _OuterRadius As Double = 85

    Public Shared ReadOnly Property InnerRadius As Double
        Get
            Return _InnerRadius
        End Get
    End Property

    Public Shared ReadOnly Property OuterRadius As Double
        Get
            Return _OuterRadius
        End Get
    End Property

    Protected Overrides Function CreateBox() As AxisAlignBox
        ' The box spans -85 to 85 on X and Y and has zero thickness on Z, because the annulus lies
        ' in the XY plane.
        Return New AxisAlignBox(-OuterRadius, -OuterRadius, 0, OuterRadius, OuterRadius, 0)
    End Function

End Class
End Namespace
