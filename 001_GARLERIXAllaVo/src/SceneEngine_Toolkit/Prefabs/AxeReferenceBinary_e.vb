Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Valeurs possibles : Min=1, Zero=2, Max= 4
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum AxeReferenceBinary_e
        ''' <summary>
        ''' Each value is a single bit, so values can be combined with Or.
        ''' </summary>
        Min = &H1
        Zero = &H2
        Max = &H4
    End Enum
End Namespace
