' Builds a toolbar that keeps facing the view, is scaled with the view and is positioned in the
' viewport. It lines its buttons up from left to right and grows one box collider to enclose them.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.Eagle.Adapter.ModelGeom
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components.Tags

Namespace SceneEngine_Toolkit.Prefabs
    Public Class Toolbar
        Inherits SceneObject
        Public Sub New()
            CreateComponent(Of Render3D)(0)
            Dim orientedComp = CreateComponent(Of ViewOrientedComponent)(0)
            orientedComp.FixedAxis = ViewOrientedComponent.AxisOriented_e.Z
            orientedComp.OrientedAxis = ViewOrientedComponent.AxisOriented_e.Z
            CreateComponent(Of ViewScaledComponent)(0)
            CreateComponent(Of ViewPortPositionnedComponent)(0)
            CreateCollider(Of BoxCollider)(0)
        End Sub

        Public Function AddButton(button As ToolbarButton) As Boolean
            AddChild(button)

            Dim collider = DirectCast(GetCollider(), BoxCollider)
            ' The button is placed at the collider's current right edge before the box grows. For
            ' example, Xmax 40, Ymax 20 and a 30 × 25 button give x = 40 and a box of 0..70 by
            ' 0..25.
            button.Transform.Position = New Vect(collider.AABB.Xmax, 0, 0)
            collider.AABB = New AxisAlignBox(0, 0, 0, collider.AABB.Xmax + button.Size.Width, Math.Max(collider.AABB.Ymax, button.Size.Height), 0)
            Return True
        End Function

        Public Function GetViewportPosition() As Point
            Return GetComponent(Of ViewPortPositionnedComponent)(0).ViewportPosition
        End Function
    End Class
End Namespace
