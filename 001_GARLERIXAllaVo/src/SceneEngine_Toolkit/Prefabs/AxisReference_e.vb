' Bit flags picking min, zero or max per axis: X uses bits 0–2, Y 3–5, Z 6–8.
Namespace SceneEngine_Toolkit.Prefabs

    <Flags()> Public Enum AxisReference_e
        None
        XMin = &H1
        XZero = &H2
        XMax = &H4
        YMin = &H8
        YZero = &H10
        YMax = &H20
        ZMin = &H40
        ZZero = &H80
        ZMax = &H100
    End Enum
End Namespace
