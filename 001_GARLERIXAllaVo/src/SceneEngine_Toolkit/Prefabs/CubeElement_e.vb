' Flags naming cube parts (face, corner, edge, center) that can be combined bitwise.
Namespace SceneEngine_Toolkit.Prefabs

    <Flags()> Public Enum CubeElement_e
        None
        Face = &H1
        Corner = &H2
        Edge = &H4
        Center = &H8
    End Enum
End Namespace
