' Holds a factory type and rejects, with a plain Exception, any type that is not assignable to
' IMeshFactory.
Namespace SceneEngine_Toolkit.PredefinedMeshes
Public Class MeshFactoryAttribute
	Inherits Attribute

#Region "PROPERTIES"
	Public Property FactoryType() As Type
		Get
			Return _FactoryType
		End Get
		Set(ByVal value As Type)
			_FactoryType = value
		End Set
	End Property
	Private _FactoryType As Type

#End Region 'PROPERTIES

#Region "CONSTRUCOR"

	Public Sub New(ByVal factory As Type)
		' IsAssignableFrom returns False for Nothing, so a null type also throws here.
		If Not GetType(IMeshFactory).IsAssignableFrom(factory) Then
			Throw New Exception("This factory doesn't implement IMeshFactory")
		End If

		FactoryType = factory
	End Sub
#End Region 'CONSTRUCOR

End Class 'MeshFactoryAttribute
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
