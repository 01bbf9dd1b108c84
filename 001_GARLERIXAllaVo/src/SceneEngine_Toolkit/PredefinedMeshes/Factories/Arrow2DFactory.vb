' Builds a flat arrow mesh from a closed polyline of straight edges, and a bounding box sized from
' the same shared constants. The base class's Create calls both CreateMesh and CreateBox, so a
' change to one constant affects both results.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
Public Class Arrow2DFactory
	Inherits MeshFactory

#Region "PROPERTIES"
	Public Shared ReadOnly Property TubeWidth As Double = 7
	Public Shared ReadOnly Property TubeLength As Double = 45
	Public Shared ReadOnly Property HeadWidth As Double = 20
	Public Shared ReadOnly Property HeadLength As Double = 10
	Public Shared ReadOnly Property OffsetBase As Double = 0

#End Region 'PROPERTIES

#Region "METHODS"

	Protected Overrides Function CreateBox() As AxisAlignBox
		' With the defaults the box spans x from -10 to 10 and z from 0 to 55 (0 + 45 + 10), with
		' zero thickness in y.
		Return New AxisAlignBox(-HeadWidth / 2, 0, OffsetBase, HeadWidth / 2, 0, OffsetBase + TubeLength + HeadLength)
	End Function

	Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
		Dim pl As TelvaBex.EFIPLine = Nothing
		Dim a1 As TelvaBex.ELVENOArrete = Nothing
		Dim scale As Double = 1
		Dim offsetBase2 As Double = OffsetBase * scale
		Dim tubeLen As Double = TubeLength * scale
		Dim headLen As Double = HeadLength * scale
		Dim halfTubeWidth As Double = TubeWidth * 0.5 * scale
		Dim halfHeadWidth As Double = HeadWidth * 0.5 * scale
		pl = New TelvaBex.EFIPLineClass()
		a1 = New TelvaBex.ELVENOArreteClass()
		' Only this first edge calls setDepart, and each later edge sets just setFin. With the
		' defaults the outline runs (0,-3.5), (45,-3.5), (45,-10), tip (55,0), (45,10), (45,3.5),
		' (0,3.5) and back to (0,-3.5).
		a1.setDepart(offsetBase2, -halfTubeWidth, 0)
		a1.setFin(offsetBase2 + tubeLen, -halfTubeWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2 + tubeLen, -halfHeadWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2 + headLen + tubeLen, 0, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2 + tubeLen, halfHeadWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2 + tubeLen, halfTubeWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2, halfTubeWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(offsetBase2, -halfTubeWidth, 0)
		pl.AddLast(a1)
		Dim mesh As TelvaBex.ELVENOMesh = New TelvaBex.ELVENOMeshClass()
		mesh.FillPLine2D(pl)
		' The circular-base arrow and tool factories apply the same 16-value array to their
		' meshes.
		mesh.Transform(New Double() {0, 1, 0, 0, 0, 1, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0})
		mesh.UseGLAcceleration = True
		Return mesh
	End Function

#End Region 'METHODS

End Class 'Arrow2DFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
