' Builds a quarter-disc mesh from two straight radii joined by an arc centred on the origin. The
' mesh is filled and returned without a Transform call, and the box covers the same region in x
' and y.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
Public Class Quadrant2DFactory
	Inherits MeshFactory

#Region "PROPERTIES"
	Public Shared ReadOnly Property Radius As Double = 50

#End Region 'PROPERTIES

#Region "METHODS"

	Protected Overrides Function CreateBox() As AxisAlignBox
		' With the default Radius the box spans 0 to 50 in both x and y.
		Return New AxisAlignBox(0, 0, 0, Radius, Radius, 0)
	End Function

	Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
		Dim scale As Double = 1
		Dim rad As Double = Radius * scale
		Dim offset As Single = 0
		Dim pl As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
		Dim a1 As TelvaBex.ELVENOArrete = New TelvaBex.ELVENOArreteClass()
		' With the defaults the outline runs (0,0) to (50,0), follows the arc to (0,50), then
		' returns to (0,0). The offset is a Single 0 added to each coordinate.
		a1.setDepart(offset, offset, 0)
		a1.setFin(offset + rad, offset, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
		a1.setFin(offset, offset + rad, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offset, offset, 0)
		pl.AddLast(a1)
		pl = pl.SegmenteTout(0.1)
		Dim mesh As TelvaBex.ELVENOMeshClass = New TelvaBex.ELVENOMeshClass()
		mesh.FillPLine2D(pl)
		mesh.UseGLAcceleration = True
		Return mesh
	End Function

#End Region 'METHODS

End Class 'Quadrant2DFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
