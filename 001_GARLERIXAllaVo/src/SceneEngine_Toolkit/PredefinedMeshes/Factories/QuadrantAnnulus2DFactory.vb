Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit

Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
''' <summary>
''' Quarter ring between InnerRadius and OuterRadius, with an ear at each end that reaches Ears past
''' the axis.
''' </summary>
Public Class QuadrantAnnulus2DFactory
	Inherits MeshFactory

#Region "PROPERTIES"
	Public Shared ReadOnly Property InnerRadius As Double = 60
	Public Shared ReadOnly Property OuterRadius As Double = 80
	Public Shared ReadOnly Property Ears As Double = 10

#End Region 'PROPERTIES

#Region "METHODS"

	Protected Overrides Function CreateBox() As AxisAlignBox
		Return New AxisAlignBox(0, 0, 0, OuterRadius, OuterRadius, 0)
	End Function

	Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
		Dim pl As TelvaBex.EFIPLine = Nothing
		Dim a1 As TelvaBex.ELVENOArrete = Nothing
		pl = New TelvaBex.EFIPLineClass()
		a1 = New TelvaBex.ELVENOArreteClass()
		' Example with 60, 80 and 10: (80,-10) to (80,0), outer arc to (0,80), then (-10,80),
		' (-10,70), (0,60), inner arc to (60,0), then (70,-10) and back to (80,-10).
		a1.setDepart(OuterRadius, -Ears, 0)
		a1.setFin(OuterRadius, 0, 0)
		pl.AddLast(a1)
		' Move from the end of the quadrant to the outer border
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
		a1.setFin(0, OuterRadius, 0)
		pl.AddLast(a1)
		' Move to the upper ear of the quadrant
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(-Ears, OuterRadius, 0)
		pl.AddLast(a1)
		' Move to the start of the ear
		a1 = New TelvaBex.ELVENOArreteClass()
		' (OuterRadius + InnerRadius) / 2 = 70 puts the ear's inner corner on the mid radius; the
		' lower ear uses the same value.
		a1.setFin(-Ears, (OuterRadius + InnerRadius) / 2, 0)
		pl.AddLast(a1)
		' Move from the top inside of the ear the start of the quadrant
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(0, InnerRadius, 0)
		pl.AddLast(a1)
		' Move from the end of the quadrant to the inner border
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.ChangeType(1)
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
		' sens = -1 makes this arc run from (0,60) back to (60,0), opposite to the outer arc, so
		' the outline stays one closed loop.
		CType(a1.Detail_Interface, TelvaBex.IEFIArc).sens = -1
		a1.setFin(InnerRadius, 0, 0)
		pl.AddLast(a1)
		' Move to the start of the ear
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin((OuterRadius + InnerRadius) / 2, -Ears, 0)
		pl.AddLast(a1)
		' Move to the end of the ear
		a1 = New TelvaBex.ELVENOArreteClass()
		a1.setFin(OuterRadius, -Ears, 0)
		pl.AddLast(a1)
		pl = pl.SegmenteTout(0.1)
		Dim mesh As TelvaBex.ELVENOMeshClass = New TelvaBex.ELVENOMeshClass()
		mesh.FillPLine2D(pl)
		mesh.UseGLAcceleration = True
		Return mesh
	End Function

#End Region 'METHODS

End Class 'QuadrantAnnulus2DFactory
End Namespace 'GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes.Factories
