' Supplies the bounding box for Circle2DFactory: a square centred on the origin, flat at z = 0,
' spanning -Radius to Radius in x and y, which is -6 to 6 by default.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
Partial Public Class Circle2DFactory
	Inherits MeshFactory

#Region "PROPERTIES"
	Public Shared ReadOnly Property Radius As Double = 6

#End Region 'PROPERTIES

#Region "METHODS"

	Protected Overrides Function CreateBox() As AxisAlignBox
		Return New AxisAlignBox(-Radius, -Radius, 0, Radius, Radius, 0)
	End Function

#End Region 'METHODS

End Class 'Circle2DFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
