' Names the 27 reference points of a box: 6 face centres, 12 edge midpoints, 8 corners and the
' centre. Each value is built by OR-ing one AxisReference_e flag from each axis group, so every
' value holds exactly three bits. It can be cast to AxisReference_e and tested axis by axis.
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs

Namespace SceneEngine_Toolkit.Prefabs

    Public Enum CubeReferencePoint_e
        ''' <summary>
        ''' Faces put one axis at min or max and the other two at zero; Face_XMin = 0x1 | 0x10 |
        ''' 0x80 = 0x91.
        ''' </summary>
        Face_XMin = AxisReference_e.XMin Or AxisReference_e.YZero Or AxisReference_e.ZZero
        Face_XMax = AxisReference_e.XMax Or AxisReference_e.YZero Or AxisReference_e.ZZero
        Face_YMin = AxisReference_e.XZero Or AxisReference_e.YMin Or AxisReference_e.ZZero
        Face_YMax = AxisReference_e.XZero Or AxisReference_e.YMax Or AxisReference_e.ZZero
        Face_ZMin = AxisReference_e.XZero Or AxisReference_e.YZero Or AxisReference_e.ZMin
        Face_ZMax = AxisReference_e.XZero Or AxisReference_e.YZero Or AxisReference_e.ZMax

        ''' <summary>
        ''' Edges fix two axes at min or max and leave the third at zero; Edge_XMinYMin = 0x1 | 0x8
        ''' | 0x80 = 0x89.
        ''' </summary>
        Edge_XMinYMin = AxisReference_e.XMin Or AxisReference_e.YMin Or AxisReference_e.ZZero
        Edge_XMinYMax = AxisReference_e.XMin Or AxisReference_e.YMax Or AxisReference_e.ZZero
        Edge_XMaxYMin = AxisReference_e.XMax Or AxisReference_e.YMin Or AxisReference_e.ZZero
        Edge_XMaxYMax = AxisReference_e.XMax Or AxisReference_e.YMax Or AxisReference_e.ZZero
        Edge_YMinZMin = AxisReference_e.XZero Or AxisReference_e.YMin Or AxisReference_e.ZMin
        Edge_YMinZMax = AxisReference_e.XZero Or AxisReference_e.YMin Or AxisReference_e.ZMax
        Edge_YMaxZMin = AxisReference_e.XZero Or AxisReference_e.YMax Or AxisReference_e.ZMin
        Edge_YMaxZMax = AxisReference_e.XZero Or AxisReference_e.YMax Or AxisReference_e.ZMax
        Edge_ZMinXMin = AxisReference_e.XMin Or AxisReference_e.YZero Or AxisReference_e.ZMin
        Edge_ZMinXMax = AxisReference_e.XMax Or AxisReference_e.YZero Or AxisReference_e.ZMin
        Edge_ZMaxXMin = AxisReference_e.XMin Or AxisReference_e.YZero Or AxisReference_e.ZMax
        Edge_ZMaxXMax = AxisReference_e.XMax Or AxisReference_e.YZero Or AxisReference_e.ZMax

        ''' <summary>
        ''' Corners take min or max on all three axes; Corner_XMinYMinZMin = 0x1 | 0x8 | 0x40 =
        ''' 0x49.
        ''' </summary>
        Corner_XMinYMinZMin = AxisReference_e.XMin Or AxisReference_e.YMin Or AxisReference_e.ZMin
        Corner_XMinYMinZMax = AxisReference_e.XMin Or AxisReference_e.YMin Or AxisReference_e.ZMax
        Corner_XMinYMaxZMin = AxisReference_e.XMin Or AxisReference_e.YMax Or AxisReference_e.ZMin
        Corner_XMinYMaxZMax = AxisReference_e.XMin Or AxisReference_e.YMax Or AxisReference_e.ZMax
        Corner_XMaxYMinZMin = AxisReference_e.XMax Or AxisReference_e.YMin Or AxisReference_e.ZMin
        Corner_XMaxYMinZMax = AxisReference_e.XMax Or AxisReference_e.YMin Or AxisReference_e.ZMax
        Corner_XMaxYMaxZMin = AxisReference_e.XMax Or AxisReference_e.YMax Or AxisReference_e.ZMin
        Corner_XMaxYMaxZMax = AxisReference_e.XMax Or AxisReference_e.YMax Or AxisReference_e.ZMax

        ''' <summary>
        ''' Zero on every axis: 0x2 | 0x10 | 0x80 = 0x92.
        ''' </summary>
        Center = AxisReference_e.XZero Or AxisReference_e.YZero Or AxisReference_e.ZZero
    End Enum
End Namespace
