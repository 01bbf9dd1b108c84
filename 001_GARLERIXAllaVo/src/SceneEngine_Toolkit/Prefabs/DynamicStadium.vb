' A DynamicBox variant that switches its references to the corners and swaps the inherited box
' child for a Stadium of the same length, width and height, then builds its mesh.
Namespace SceneEngine_Toolkit.Prefabs
    Public Class DynamicStadium
        Inherits DynamicBox

        Public Overrides Function ToString() As String
            Return "DynamicStadium : {ID:" & ID & "}"
        End Function

        Public Sub New(length As Double, width As Double, height As Double, Optional collidable As Boolean = False)
            MyBase.New(length, width, height, collidable)
            References = ReferenceCube_e.Corners

            RemoveChild(m_Box, True)
            m_Box = New Stadium(length, width, height, False)
            AddChild(m_Box)
            m_Box.UpdateMesh()
        End Sub


    End Class
End Namespace
