Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Valeurs possibles: Min=-1, Zero=0, Max= 1
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum AxeReference_e
        ''' <summary>
        ''' Signed values, so Min and Max are opposite signs around Zero.
        ''' </summary>
        Min = -1
        Zero = 0
        Max = 1
    End Enum
End Namespace
