Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
''' <summary>
''' Whole disc of Radius centred on the origin: an arc from (Radius, 0) to (-Radius, 0) over the top,
''' then one back along the bottom.
''' </summary>
Partial Public Class Circle2DFactory

#Region "METHODS"

	Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
		Dim scale As Double = 1
		Dim rad As Double = Radius * scale
		Dim pl As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
		Dim a1 As TelvaBex.ELVENOArrete = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
		a1.setDepart(rad, 0, 0)
		a1.setFin(-rad, 0, 0)
		pl.AddLast(a1)
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
		a1.setFin(rad, 0, 0)
		pl.AddLast(a1)
		pl = pl.SegmenteTout(0.1)
		' No Transform here, so the disc stays in the x-y plane that CreateBox (z = 0) describes.
		Dim mesh As TelvaBex.ELVENOMeshClass = New TelvaBex.ELVENOMeshClass()
		mesh.FillPLine2D(pl)
		mesh.UseGLAcceleration = True
		Return mesh
	End Function

#End Region 'METHODS

End Class 'Circle2DFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
