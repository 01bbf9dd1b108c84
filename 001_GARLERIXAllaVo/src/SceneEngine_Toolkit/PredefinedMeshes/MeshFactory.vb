Imports GARLERIX.Eagle

Namespace SceneEngine_Toolkit.PredefinedMeshes
''' <summary>
''' This is the base class for most of the classes which will represent different implementations of IMeshFactory.
''' This implementation is recommended because of the many advantages it offers (<b>read carefully the individual members comments</b>).
''' </summary>
Public MustInherit Class MeshFactory
	Implements IMeshFactory

#Region "METHODS"

	Protected MustOverride Function CreateMesh() As TelvaBex.ELVENOMesh
	Protected MustOverride Function CreateBox() As AxisAlignBox

	''' <summary>
	''' Builds a new mesh and box on every call, mesh first, so callers that want only the box still
	''' pay for building the mesh.
	''' </summary>
	Public Function Create() As Tuple(Of TelvaBex.ELVENOMesh, AxisAlignBox) Implements IMeshFactory.Create
		Return New Tuple(Of TelvaBex.ELVENOMesh, AxisAlignBox)(CreateMesh(), CreateBox())
	End Function

#End Region 'METHODS

End Class 'MeshFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
