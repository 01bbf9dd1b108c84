Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
Imports GARLERIX.Eagle

Public Class CubeReferenceTests

    <Fact>
    Public Sub CubeReferencePoints_SplitIntoAxesAndElements()
        ' Corner_XMaxYMinZMax splits into Max, Min, Max per axis and maps to the unit vector (1,
        ' -1, 1); its opposite swaps every Min and Max.
        Dim corner = CubeReferencePoint_e.Corner_XMaxYMinZMax
        Assert.Equal({AxeReferenceBinary_e.Max, AxeReferenceBinary_e.Min, AxeReferenceBinary_e.Max}, {corner.X, corner.Y, corner.Z})
        Assert.Equal(New Vect(1, -1, 1), corner.ToUnitVect())
        Assert.Equal(CubeReferencePoint_e.Corner_XMinYMaxZMin, corner.Opposite())
        ' An edge's opposite flips both of its named axes, and Center, having no Min or Max, is
        ' its own opposite.
        Assert.Equal(CubeReferencePoint_e.Edge_ZMaxXMax, CubeReferencePoint_e.Edge_ZMinXMin.Opposite())
        Assert.Equal(CubeReferencePoint_e.Center, CubeReferencePoint_e.Center.Opposite())
        Assert.Equal({CubeElement_e.Face, CubeElement_e.Edge, CubeElement_e.Corner, CubeElement_e.Center},
                     {CubeReferencePoint_e.Face_YMax.CorrespondingCubeElement(), CubeReferencePoint_e.Edge_YMinZMax.CorrespondingCubeElement(),
                      corner.CorrespondingCubeElement(), CubeReferencePoint_e.Center.CorrespondingCubeElement()})
        ' Binary Max turned round is Min, which ToUnit carries over to AxeReference_e.Min; Zero
        ' converts to Zero.
        Assert.Equal(AxeReference_e.Min, AxeReferenceBinary_e.Max.Opposite().ToUnit())
        Assert.Equal(AxeReferenceBinary_e.Zero, AxeReference_e.Zero.ToBinary())
    End Sub

End Class
