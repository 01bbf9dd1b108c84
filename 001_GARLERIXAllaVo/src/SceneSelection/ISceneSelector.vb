' Interface with a single read-write Boolean property, OnSelection.
Namespace SceneSelection

    Public Interface ISceneSelector

        Property OnSelection As Boolean

    End Interface

End Namespace
