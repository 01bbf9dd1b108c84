' Builds a tool mesh as two filled outlines of the same width: the full body and a shorter cutting
' part, each a rectangle closed at the base by an arc. The cutting part gets its own material
' attribute and is merged into the body mesh with FastAddMesh before the result is returned.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
Public Class Tool2DFactory
	Inherits MeshFactory

#Region "PROPERTIES"
	Public Shared ReadOnly Property ToolWidth As Double = 7
	Public Shared ReadOnly Property ToolLength As Double = 75
	Public Shared ReadOnly Property CuttingLength As Double = 30
	Public Shared ReadOnly Property OffsetBase As Double = 0

#End Region 'PROPERTIES

#Region "METHODS"

	Protected Overrides Function CreateBox() As AxisAlignBox
		' The box spans the full ToolWidth on each side in x, -7 to 7 by default, while the
		' outline uses half of it, 3.5, on each side.
		Return New AxisAlignBox(-ToolWidth, 0, OffsetBase, ToolWidth, 0, OffsetBase + ToolLength)
	End Function

	Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
		Dim pl As TelvaBex.EFIPLine = Nothing
		Dim a1 As TelvaBex.ELVENOArrete = Nothing
		Dim glm As TelvaBex.EFIGLMeshAttribut = Nothing
		Dim scale As Double = 1
		Dim offsetBase2 As Double = OffsetBase * scale
		Dim toolLen As Double = ToolLength * scale
		Dim cutLen As Double = CuttingLength * scale
		Dim halfWidth As Double = ToolWidth * 0.5 * scale
		pl = New TelvaBex.EFIPLineClass()
		a1 = New TelvaBex.ELVENOArreteClass()
		' With the defaults the outline runs (0,-3.5), (75,-3.5), (75,3.5), (0,3.5), then an
		' IEFIArc edge centred at (offsetBase2,0) back to the start.
		a1.setDepart(offsetBase2, -halfWidth, 0)
		a1.setFin(offsetBase2 + toolLen, -halfWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2 + toolLen, halfWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2, halfWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(offsetBase2, 0, 0)
		a1.setFin(offsetBase2, -halfWidth, 0)
		pl.AddLast(a1)
		pl = pl.SegmenteTout(0.1)
		Dim mesh As TelvaBex.ELVENOMesh = New TelvaBex.ELVENOMeshClass()
		mesh.FillPLine2D(pl)
		mesh.Transform(New Double() {0, 1, 0, 0, 0, 1, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0})
		mesh.UseGLAcceleration = True
		' pl is reassigned to a fresh polyline for the cutting outline, which repeats the same
		' shape with length cutLen, 30 by default.
		pl = New TelvaBex.EFIPLineClass()
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setDepart(offsetBase2, -halfWidth, 0)
		a1.setFin(offsetBase2 + cutLen, -halfWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2 + cutLen, halfWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2, halfWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(offsetBase2, 0, 0)
		a1.setFin(offsetBase2, -halfWidth, 0)
		pl.AddLast(a1)
		pl = pl.SegmenteTout(0.1)
		Dim cutMesh As TelvaBex.ELVENOMesh = New TelvaBex.ELVENOMeshClass()
		cutMesh.FillPLine2D(pl)
		cutMesh.Transform(New Double() {0, 1, 0, 0, 0, 1, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0})
		cutMesh.UseGLAcceleration = True
		' The material is set on cutMesh only, before it is merged, and the eight InitMaterial
		' values are passed as they stand.
		glm = New TelvaBex.EFIGLMeshAttribut()
		glm.InitMaterial(New Double() {1, 0, 0, 0.4, 0.9, 0.1, 0, 0})
		CType(cutMesh, TelvaBex.IEFIAttributList).[Set](CType(glm, TelvaBex.IEFIAttribut))
		mesh.FastAddMesh(cutMesh)
		Return mesh
	End Function

#End Region 'METHODS

End Class 'Tool2DFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
