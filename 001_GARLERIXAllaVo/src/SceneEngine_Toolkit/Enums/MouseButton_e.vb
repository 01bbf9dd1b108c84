' Maps mouse button codes to names: left 0, right 1, middle 2.
Namespace SceneEngine_Toolkit.Enums

    Public Enum MouseButton_e
        LEFT = &H0
        MIDDLE = &H2
        RIGHT = &H1
    End Enum

End Namespace
