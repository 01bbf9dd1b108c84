' Builds an arrow mesh whose base is closed by a curved edge, and a bounding box from the same
' properties. The base class's Create pairs the two.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
Public Class ArrowCircularBase2DFactory
	Inherits MeshFactory

#Region "PROPERTIES"
	''' <summary>
	''' Unlike the other arrow factory, these are instance properties, and CreateMesh reads their
	''' backing fields directly.
	''' </summary>
	Public ReadOnly Property HeadLength As Double = 10
	Public ReadOnly Property HeadWidth As Double = 20
	Public ReadOnly Property BodyRadius As Double = 4

#End Region 'PROPERTIES

#Region "METHODS"

	Protected Overrides Function CreateBox() As AxisAlignBox
		Return New AxisAlignBox(-HeadWidth / 2, 0, -BodyRadius, HeadWidth / 2, 0, BodyRadius + HeadLength)
	End Function

	Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
		' Create new arrow car from scratch (GL)
		Dim pl As TelvaBex.EFIPLine = Nothing
		Dim a1 As TelvaBex.ELVENOArrete = Nothing
		Dim fRad As Double = _BodyRadius
		Dim fHLength As Double = _HeadLength
		Dim fHWidth As Double = _HeadWidth / 2
		pl = New TelvaBex.EFIPLineClass()
		a1 = New TelvaBex.ELVENOArreteClass()
		' The defaults give fRad 4 and fHWidth 10, so the outline goes (4,-2), (4,-10), tip
		' (14,0), (4,10), (4,2), then an IEFIArc edge centred on the origin back to (4,-2).
		a1.setDepart(fRad, -fRad / 2, 0)
		a1.setFin(fRad, -fHWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(fRad + fHLength, 0, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(fRad, fHWidth, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(fRad, fRad / 2, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
		a1.setFin(fRad, -fRad / 2, 0)
		pl.AddLast(a1)
		' SegmenteTout(0.1) returns a new polyline, which replaces pl before it fills the mesh.
		pl = pl.SegmenteTout(0.1)
		Dim mesh As TelvaBex.ELVENOMesh = New TelvaBex.ELVENOMeshClass()
		mesh.FillPLine2D(pl)
		mesh.Transform(New Double() {0, 1, 0, 0, 0, 1, 1, 0, 0, 0, 0, 0, 1, 0, 0, 0})
		mesh.UseGLAcceleration = True
		Return mesh
	End Function

#End Region 'METHODS

End Class 'ArrowCircularBase2DFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
