Imports GARLERIX.Eagle
Namespace SceneEngine_Toolkit.PredefinedMeshes.Factories
''' <summary>
''' Whole ring between InnerRadius and OuterRadius, centred on the origin. A ring has a hole, so it is
''' filled as two half rings, the upper one and then the lower one added to it.
''' </summary>
Partial Public Class Annulus2DFactory

    Protected Overrides Function CreateMesh() As TelvaBex.ELVENOMesh
        Dim mesh As TelvaBex.ELVENOMesh = CreateHalfRing(1)
        mesh.FastAddMesh(CreateHalfRing(-1))
        mesh.UseGLAcceleration = True
        Return mesh
    End Function

    ''' <summary>
    ''' Half ring above the x axis for side 1, below it for side -1. Example with 80 and 85, side 1:
    ''' (85,0), outer arc to (-85,0), then (-80,0), inner arc back to (80,0), and closed to (85,0).
    ''' </summary>
    Private Function CreateHalfRing(side As Integer) As TelvaBex.ELVENOMesh
        Dim pl As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
        Dim a1 As TelvaBex.ELVENOArrete = New TelvaBex.ELVENOArreteClass()
        a1.ChangeType(1)
        CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
        a1.setDepart(side * OuterRadius, 0, 0)
        a1.setFin(-side * OuterRadius, 0, 0)
        pl.AddLast(a1)
        a1 = New TelvaBex.ELVENOArreteClass()
        a1.setFin(-side * InnerRadius, 0, 0)
        pl.AddLast(a1)
        a1 = New TelvaBex.ELVENOArreteClass()
        a1.ChangeType(1)
        CType(a1.Detail_Interface, TelvaBex.IEFIArc).setCentre(0, 0, 0)
        ' sens = -1 runs the inner arc back the other way, so the outline stays one closed loop.
        CType(a1.Detail_Interface, TelvaBex.IEFIArc).sens = -1
        a1.setFin(side * InnerRadius, 0, 0)
        pl.AddLast(a1)
        a1 = New TelvaBex.ELVENOArreteClass()
        a1.setFin(side * OuterRadius, 0, 0)
        pl.AddLast(a1)
        pl = pl.SegmenteTout(0.1)
        Dim mesh As TelvaBex.ELVENOMesh = New TelvaBex.ELVENOMeshClass()
        mesh.FillPLine2D(pl)
        Return mesh
    End Function

End Class
End Namespace
