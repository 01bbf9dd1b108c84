Imports GARLERIX.Eagle

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
''' <summary>
''' Half disc of Radius 50: a straight diameter from (-50,0) to (50,0), closed by an arc centred on
''' the origin.
''' </summary>
Public Class SemiCircle2D
	Inherits MeshFactory

#Region "PROPERTIES"
	Public Shared ReadOnly Property Radius As Double = 50

#End Region 'PROPERTIES

#Region "METHODS"

	''' <summary>
	''' The box spans ±Radius in x and 0 to Radius in y, where the arc runs, flat at z = 0.
	''' </summary>
	Protected Overrides Function CreateBox() As AxisAlignBox
		Return New AxisAlignBox(-Radius, 0, 0, Radius, Radius, 0)
	End Function

	Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
		Dim scale As Double = 1
		Dim rad As Double = Radius * scale
		Dim pl As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
		Dim a1 As TelvaBex.ELVENOArrete = New TelvaBex.ELVENOArreteClass()
		' Start left ending line of circular segment
		a1.setDepart(-rad, 0, 0)
		a1.setFin(rad, 0, 0)
		pl.AddLast(a1)
		' Skip to draw the arc
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
		a1.setFin(-rad, 0, 0)
		pl.AddLast(a1)
		pl = pl.SegmenteTout(0.1)
		Dim mesh As TelvaBex.ELVENOMeshClass = New TelvaBex.ELVENOMeshClass()
		mesh.FillPLine2D(pl)
		mesh.UseGLAcceleration = True
		Return mesh
	End Function

#End Region 'METHODS

End Class 'SemiCircle2D
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
