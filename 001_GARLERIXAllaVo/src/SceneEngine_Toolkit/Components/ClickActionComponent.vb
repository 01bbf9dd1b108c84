' Routes a mouse button to the matching click delegate of three optional ones, passing this
' component and, for left and middle clicks, the owning scene object's tag name.
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Enums

Namespace SceneEngine_Toolkit.Components
    Public Class ClickActionComponent
        Inherits Component

        Public Delegate Sub ClickActionDelegate(sender As ClickActionComponent, Tag As String)

        Public LeftClickAction As ClickActionDelegate = Nothing
        Public RightClickAction As ClickActionDelegate = Nothing
        Public MiddleClickAction As ClickActionDelegate = Nothing

        Public Sub Invoke(button As MouseButton_e)
            Select Case button
                Case MouseButton_e.LEFT
                    ' The ?. operators skip the call when no delegate is set and give Nothing when
                    ' the object has no tag.
                    LeftClickAction?.Invoke(Me, SceneObjectRef.Tag?.Name)
                Case MouseButton_e.RIGHT
                    RightClickAction?.Invoke(Me, "")
                Case MouseButton_e.MIDDLE
                    MiddleClickAction?.Invoke(Me, SceneObjectRef.Tag?.Name)
            End Select
            Return
        End Sub
    End Class
End Namespace
