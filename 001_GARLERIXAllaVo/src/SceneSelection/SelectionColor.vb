' Holds red, green and blue integer components, and its three-value constructor is private to the
' structure.
Namespace SceneSelection
Public Structure SelectionColor
    Public Property Red() As Integer
    Public Property Green() As Integer
    Public Property Blue() As Integer

    Private Sub New(ByVal redInt As Integer, ByVal greenInt As Integer, ByVal blueInt As Integer)
        Red = redInt
        Green = greenInt
        Blue = blueInt
    End Sub
End Structure
End Namespace
