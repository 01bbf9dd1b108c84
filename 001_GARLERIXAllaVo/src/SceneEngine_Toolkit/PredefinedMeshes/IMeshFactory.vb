' Contract for factories that build a mesh paired with its box.
Namespace SceneEngine_Toolkit.PredefinedMeshes

    Friend Interface IMeshFactory

        Function Create() As Tuple(Of TelvaBex.ELVENOMesh, Eagle.AxisAlignBox)

    End Interface

End Namespace
