' Builds a gizmo for one plane from a ring and a wing, each with a manipulator that moves an
' ancestor instead of itself. The ring rotates about the chosen normal axis, and the wing
' translates within the plane perpendicular to it. A view-based transparency component fades the
' gizmo depending on the viewing angle. When collidable, a box collider on this object is grown to
' cover the collider boxes of both children, expressed in this object's frame.
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs

    Public Class PlaneTransform
        Inherits SceneObject

        Public Enum PlaneNormale
            X
            Y
            Z
        End Enum

        '' So X => plane y0z, ect..
        Public Sub New(PlaneNormale As PlaneNormale, Optional dragParentLevel As Integer = 0, Optional collidable As Boolean = False)
            CreateComponent(Of Render3D)
            With CreateComponent(Of ViewTransparencyComponent)
                ' Both angles are in degrees, measured against the normal-Z reference set below.
                .TransparencyAngleDeg = 45
                .HiddenAngleDeg = 20
                .Reference = ViewTransparencyComponent.ViewTransparencyReference_e.NormalZ
            End With

            Dim Ring = New Ring2D(collidable)

            Dim RingManipulatorComponent = Ring.CreateComponent(Of ManipulatorComponent)()
            ' Both manipulators use the same ParentLevel and MoveParent settings, so rotating and
            ' translating act on the same ancestor. The level is the caller's dragParentLevel plus
            ' one.
            RingManipulatorComponent.ParentLevel = dragParentLevel + 1
            RingManipulatorComponent.MoveParent = True

            Dim Wing = New Wing2D(collidable)

            Dim WingManipulatorComponent = Wing.CreateComponent(Of ManipulatorComponent)()
            WingManipulatorComponent.ParentLevel = dragParentLevel + 1
            WingManipulatorComponent.MoveParent = True

            ' Each normal pairs a rotation about that axis with translation in the other two axes.
            ' For example, Z gives Z rotation on the ring and XY translation on the wing. All
            ' three enum values are covered.
            Select Case PlaneNormale
                Case PlaneNormale.X
                    RingManipulatorComponent.Constraint = ManipulatorComponent.MovementConstraint_e.X_Rotation
                    WingManipulatorComponent.Constraint = ManipulatorComponent.MovementConstraint_e.YZ_Translation

                Case PlaneNormale.Y
                    RingManipulatorComponent.Constraint = ManipulatorComponent.MovementConstraint_e.Y_Rotation
                    WingManipulatorComponent.Constraint = ManipulatorComponent.MovementConstraint_e.ZX_Translation

                Case PlaneNormale.Z
                    RingManipulatorComponent.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Rotation
                    WingManipulatorComponent.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation

            End Select

            AddChild(Ring)
            AddChild(Wing)

            If (collidable) Then
                Dim collider = CreateCollider(Of BoxCollider)
                Dim tmpCollider As Collider = Nothing

                ' Only the ring and wing have been added at this point, so they are the children
                ' considered. tmpCollider is reused and overwritten on each successful
                ' TryGetCollider.
                For Each child In Children
                    If (child.TryGetCollider(tmpCollider)) Then
                        Dim min = New Eagle.Vect(tmpCollider.BoundingBox.Xmin, tmpCollider.BoundingBox.Ymin, tmpCollider.BoundingBox.Zmin)
                        Dim max = New Eagle.Vect(tmpCollider.BoundingBox.Xmax, tmpCollider.BoundingBox.Ymax, tmpCollider.BoundingBox.Zmax)

                        ' Only the two extreme corners of each child box are mapped back through
                        ' the child's transform into this object's frame.
                        min.InverseTransformFromXForm(child.Transform.Sys.XFormTo, False)
                        max.InverseTransformFromXForm(child.Transform.Sys.XFormTo, False)

                        ' Add returns a box that includes the given point. The result is assigned
                        ' back each time, so both corners of every child accumulate into one
                        ' enclosing box.
                        collider.AABB = collider.AABB.Add(min)
                        collider.AABB = collider.AABB.Add(max)
                    End If
                Next
            End If
        End Sub


    End Class

End Namespace
