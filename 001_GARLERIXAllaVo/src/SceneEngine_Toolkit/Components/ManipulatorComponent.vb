Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.Eagle

Namespace SceneEngine_Toolkit.Components
    ''' <summary>
    ''' Drag handle. Call StartDrag, then SetDragPosition on each cursor update, then EndDrag. Every
    ''' constraint is measured in the frame captured by StartDrag.
    ''' </summary>
    Public Class ManipulatorComponent
        Inherits Component

        Public Class ManipulatorEventArgs
            Inherits EventArgs

            Public Property Position As Vect

            Public Property CancelMovement As Boolean = False
        End Class

        ''' <summary>
        ''' Delegate for manipulator activation events (BeforeStartDrag, OnStartDrag, OnEndDrag)
        ''' </summary>
        ''' <param name="sender">Sender of the event</param>
        Public Delegate Sub ManipulatorActivationEventHandling(sender As ManipulatorComponent)

        ''' <summary>
        ''' Delegate for manipulator drag events
        ''' </summary>
        ''' <param name="e">Event arguments</param>
        Public Delegate Sub ManipulatorDragEventHandling(sender As ManipulatorComponent, e As ManipulatorEventArgs)

        ''' <summary>
        ''' Delegate for manipulator position updating
        ''' </summary>
        ''' <param name="position">Returns the new position of the manipulator</param>
        Public Delegate Function PositionDelegate(ByVal position As Vect) As Boolean

        ''' <summary>
        ''' Rotation values pick the plane normal to their axis for the cursor point.
        ''' RotationAndTranslation also moves the target after rotating it. None makes
        ''' SetDragPosition do nothing.
        ''' </summary>
        Public Enum MovementConstraint_e
            None
            View_Translation
            X_Translation
            Y_Translation
            Z_Translation
            CustomAxe_Translation
            YZ_Translation
            ZX_Translation
            XY_Translation
            CustomPlane
            View_Rotation
            X_Rotation
            Y_Rotation
            Z_Rotation
            Custom_Rotation
            X_RotationAndTranslation
            Y_RotationAndTranslation
            Z_RotationAndTranslation
        End Enum

        Private _InDrag As Boolean

        ''' <summary>Check if manipulator is in a drag operation. (SetDragPosition must be  call if this sets to true)</summary>
        Public ReadOnly Property InDrag As Boolean
            Get
                Return Me._InDrag
            End Get
        End Property

        Private _Constraint As MovementConstraint_e = MovementConstraint_e.View_Translation

        ''' <summary>Direction of the movement constraint during drag operation</summary>
        Public Property Constraint As MovementConstraint_e
            Get
                Return Me._Constraint
            End Get
            Set
                Me._Constraint = Value
            End Set
        End Property

        Private _CustomConstraint As Vect

        ''' <summary>If movement constraint is custom this vector is the axe or plane vector normal</summary>
        Public Property CustomConstraint As Vect
            Get
                Return Me._CustomConstraint
            End Get
            Set
                Me._CustomConstraint = Value
            End Set
        End Property

        Private _MoveParent As Boolean = False

        ''' <summary>In drag operation move the parent object instead of the manipulator itself (Default: False)</summary>
        Public Property MoveParent As Boolean
            Get
                Return Me._MoveParent
            End Get
            Set
                Me._MoveParent = Value
            End Set
        End Property


        Private m_startCoordSys As CoordinatesSystem

        Private m_startRotation As Quaternion

        Private m_Offset As Vect

        Private _ParentLevel As Integer = 0

        Public Property ParentLevel As Integer
            Get
                Return Me._ParentLevel
            End Get
            Set
                Me._ParentLevel = Value
            End Set
        End Property

        ''' <summary>
        ''' Walks up ParentLevel + 1 ancestors and stops early at the root. ParentLevel 0 gives the
        ''' direct parent, 1 the grandparent. An object with no parent gets its own transform.
        ''' </summary>
        Private Function GetParentTransform() As TransformComponent
            Dim parent As SceneObject = SceneObjectRef

            For i As Integer = 1 To ParentLevel + 1

                If parent.Parent Is Nothing Then
                    Exit For
                End If

                parent = parent.Parent

            Next

            Return parent.Transform

        End Function


        ''' <summary>Begin drag operation (Warning: SetDragPosition must be called during successive drag updates)
        ''' This method send BeforeStartDrag, OnStartDrag events.
        ''' </summary>
        Public Sub StartDrag(Optional setOffset As Boolean = True)
            ' Raised before any drag state is captured, so a handler may still change Constraint,
            ' MoveParent or ParentLevel for this drag.
            RaiseEvent BeforStartDrag(Me)

            Me._InDrag = True

            ' Init draged coordinates system and offet to the starting drag point
            Dim parent As TransformComponent = GetParentTransform()
            ' This start frame holds the axes and origin for every constraint until EndDrag. It
            ' must be set before GetDragTranslation is called below.
            Me.m_startCoordSys = parent.Sys.Copie()

            Dim parentPosition As Vect = Me.m_startCoordSys.Origin

            If MoveParent Then
                ' Init coordinates system to the targeted parent
                parentPosition = parent.Position
            Else
                ' Init coordinates system to the parent
                If SceneObjectRef.Parent IsNot Nothing Then
                    ' Without MoveParent, the origin becomes the manipulator's own position
                    ' expressed in the target's frame. Constraint lines and planes then pass
                    ' through the manipulator.
                    parentPosition = TransformHelp.TransformPointFromSceneObjectToParent(SceneObjectRef.Transform.Position, SceneObjectRef.Parent, ParentLevel + 1)
                    Me.m_startCoordSys.Origin = parentPosition

                End If
            End If

            ' The offset is subtracted on every update so the object keeps its grab distance
            ' instead of jumping to the cursor. Example: start (5,0,0), first hit (6,1,0), offset
            ' (1,1,0); a later hit (8,1,0) places it at (7,0,0). GetDragRotation also uses the
            ' offset as its start direction. With setOffset False, the previous offset is kept,
            ' which is zero after EndDrag.
            If setOffset Then
                ' The offset is applied to compensate the difference between the drag operation start point and the cursor pointing facus point
                Me.m_Offset = GetDragTranslation() - parentPosition
            End If


            ' Init draged rotation
            Me.m_startRotation = parent.CumulatedRotation

            RaiseEvent OnStartDrag(Me)
        End Sub

        ''' <summary>End drag operation
        ''' This method send OnEndDrag events.
        ''' </summary>
        Public Sub EndDrag()
            ' After this, the start frame is Nothing. No Get/SetDrag call may run until the next
            ' StartDrag.
            Me._InDrag = False
            Me.m_startCoordSys = Nothing
            Me.m_Offset = New Vect()

            RaiseEvent OnEndDrag(Me)
        End Sub

        ''' <summary>Set the new center position of the manipulator. The constraint are applied at this step.
        ''' This method call SetDragTranslation, SetDragRotation.
        ''' </summary>
        Public Sub SetDragPosition()
            ' None leaves the target untouched and raises no OnDrag.
            Select Case Constraint
                Case MovementConstraint_e.None
                Case MovementConstraint_e.View_Rotation, MovementConstraint_e.X_Rotation, MovementConstraint_e.Y_Rotation, MovementConstraint_e.Z_Rotation, MovementConstraint_e.Custom_Rotation,
                     MovementConstraint_e.X_RotationAndTranslation, MovementConstraint_e.Y_RotationAndTranslation, MovementConstraint_e.Z_RotationAndTranslation
                    Me.SetDragRotation()
                Case Else
                    Me.setDragTranslation()
            End Select

        End Sub

        ''' <summary>Set the new center position of the manipulator. This method use GetTranslation() internaly.
        ''' </summary>
        Public Sub SetDragTranslation()
            Dim parent As TransformComponent = GetParentTransform()
            Dim target As TransformComponent = If(MoveParent, parent, SceneObjectRef.Transform)
            Dim oldPosition As Vect = target.Position

            If MoveParent Then
                ' The target ancestor itself is placed at the constrained point minus the grab
                ' offset.
                parent.Position = Me.GetDragTranslation() - Me.m_Offset
            Else
                ' Move the manipulator by chaning the position of the object matamip
                If Me.SceneObjectRef.Parent IsNot Nothing Then
                    ' The result is converted back into the manipulator's own parent frame. A
                    ' manipulator with no parent does not move.
                    SceneObjectRef.Transform.Position = TransformHelp.TransformPointFromParentToSceneObject(Me.GetDragTranslation() - Me.m_Offset, Me.SceneObjectRef.Parent, Me.ParentLevel + 1)
                End If
            End If

            parent.Sys.ResetCache()

            ' The event reports the manipulator's own position, even when an ancestor was moved.
            Dim e As New ManipulatorEventArgs With {.Position = Me.SceneObjectRef.Transform.Position}

            RaiseEvent OnDrag(Me, e)

            ' A handler that sets CancelMovement puts the target back where it was.
            If e.CancelMovement Then
                target.Position = oldPosition
                parent.Sys.ResetCache()
            End If

        End Sub

        ''' <summary>Return the new position of the manipulator by taking into account the constraint.
        ''' Watch out! Many stuf comes to mind here :
        '''  How do I apply restrictions to d&#233;placements with constraints ?
        '''  Where do I apply the drag start offset 'matamip' if the Geom another Geom of a parent drops trap?
        ''' </summary>
        Public Function GetDragTranslation() As Vect
            Dim newPosition As Vect

            ' Axis cases use the start frame's axes, not the current ones, so rotating during the
            ' drag does not tilt the constraint. The View cases use a plane facing the scene ray.
            Select Case Constraint
                Case MovementConstraint_e.View_Translation, MovementConstraint_e.View_Rotation
                    newPosition = Me.GetDragPositionOnPlane(TransformHelp.TransformVectFromSceneToParentSceneObject(Me.SceneObjectRef.Scene.Ray.direction, Me.SceneObjectRef, Me.ParentLevel + 2))

                Case MovementConstraint_e.X_Translation
                    newPosition = Me.GetDragPositionAlongAxis(Me.m_startCoordSys.X)

                Case MovementConstraint_e.Y_Translation
                    newPosition = Me.GetDragPositionAlongAxis(Me.m_startCoordSys.Y)

                Case MovementConstraint_e.Z_Translation
                    newPosition = Me.GetDragPositionAlongAxis(Me.m_startCoordSys.Z)

                Case MovementConstraint_e.CustomAxe_Translation
                    newPosition = Me.GetDragPositionAlongAxis(Me.CustomConstraint)

                Case MovementConstraint_e.YZ_Translation, MovementConstraint_e.X_Rotation, MovementConstraint_e.X_RotationAndTranslation
                    newPosition = Me.GetDragPositionOnPlane(Me.m_startCoordSys.X)

                Case MovementConstraint_e.ZX_Translation, MovementConstraint_e.Y_Rotation, MovementConstraint_e.Y_RotationAndTranslation
                    newPosition = Me.GetDragPositionOnPlane(Me.m_startCoordSys.Y)

                Case MovementConstraint_e.XY_Translation, MovementConstraint_e.Z_Rotation, MovementConstraint_e.Z_RotationAndTranslation
                    newPosition = Me.GetDragPositionOnPlane(Me.m_startCoordSys.Z)

                Case MovementConstraint_e.CustomPlane, MovementConstraint_e.Custom_Rotation
                    newPosition = Me.GetDragPositionOnPlane(Me.CustomConstraint)
                Case Else
                    ' Cases not listed (None) give the origin (0,0,0).
                    newPosition = New Vect(0.0, 0.0, 0.0)

            End Select

            Return newPosition
        End Function


        ''' <summary>
        ''' First cut the ray with the plane that contains the axis and is normal to (d x a) x a.
        ''' That plane faces the ray as much as possible. Then project the hit point onto the axis
        ''' through the start origin.
        ''' </summary>
        Private Function GetDragPositionAlongAxis(ByRef axis As Vect) As Vect
            ' Compute projection : Get position along specified axis

            Dim mpPos As Vect = Me.m_startCoordSys.Origin
            Dim ray As Ray

            If Me.MoveParent Then
                ' ParentLevel + 2 levels up is the frame in which the target ancestor (ParentLevel
                ' + 1 up) has its position.
                ray = TransformHelp.TransformRayFromSceneToParentSceneObject(Me.SceneObjectRef.Scene.Ray, Me.SceneObjectRef, Me.ParentLevel + 2)
            Else
                ray = TransformHelp.TransformRayFromSceneToParentSceneObject(Me.SceneObjectRef.Scene.Ray, Me.SceneObjectRef, Me.ParentLevel + 2)
            End If

            Dim newPos As Vect
            Eagle_Toolkit.Intersection.IntersectionLinePlane(ray.direction, ray.origin, Vect.CrossProduct(ray.direction, axis).CrossProduct(axis), mpPos, newPos)
            Eagle_Toolkit.Intersection.ProjectionPointOnLine(newPos, axis, mpPos, newPos)

            Return newPos
        End Function

        Private Function GetDragPositionOnPlane(ByRef normalPlane As Vect) As Vect
            Dim mpPos = Me.m_startCoordSys.Origin


            Dim ray As Ray


            If Me.MoveParent Then
                ray = TransformHelp.TransformRayFromSceneToParentSceneObject(Me.SceneObjectRef.Scene.Ray, Me.SceneObjectRef, Me.ParentLevel + 2)
            Else
                ray = TransformHelp.TransformRayFromSceneToParentSceneObject(Me.SceneObjectRef.Scene.Ray, Me.SceneObjectRef, Me.ParentLevel + 2)
            End If

            Dim newPos As Vect
            ' Plane through the start origin with the given normal.
            Eagle_Toolkit.Intersection.IntersectionLinePlane(ray.direction, ray.origin, normalPlane, mpPos, newPos)
            Return newPos
        End Function

        ''' <summary>Set the new rotation of the targeted parent. The constraint are applied at this step.</summary>
        Public Sub SetDragRotation()

            Dim parent As TransformComponent = GetParentTransform()

            ' Reset, then start rotation, then drag rotation. The result is always the start
            ' rotation plus the rotation since drag start, however often this runs.
            parent.ResetRotation()
            parent.Rotate(Me.m_startRotation)
            parent.Rotate(Me.GetDragRotation())

            ' Combined modes move the target after the rotation has been applied.
            If Me.Constraint = MovementConstraint_e.X_RotationAndTranslation OrElse Me.Constraint = MovementConstraint_e.Y_RotationAndTranslation OrElse Me.Constraint = MovementConstraint_e.Z_RotationAndTranslation Then

                Me.SetDragTranslation()
            End If

            parent.Sys.ResetCache()

        End Sub

        ''' <summary>Return the new rotation of the targeted parent.</summary>
        Public Function GetDragRotation() As Quaternion
            Dim direction As Vect
            direction = Me.GetDragTranslation()
            direction -= Me.m_startCoordSys.Origin
            ' Rotation that turns the grab offset into the current cursor direction, both measured
            ' from the start origin.
            GetDragRotation = Quaternion.RotationBetween(Me.m_Offset, direction)
        End Function


        ''' <summary>
        ''' Before start drag operation event called just before OnStartDrag event.
        ''' When called it notify Stardrag as been call.
        ''' Use this event to modify strategy of OnStartDrag.
        ''' </summary>
        ''' <param name="sender">Sender of the event</param>
        Public Event BeforStartDrag As ManipulatorActivationEventHandling

        ''' <summary>
        ''' On start drag event.
        ''' When called it notify Stardrag as been call.
        ''' </summary>
        ''' <param name="sender">Sender of the event</param>
        Public Event OnStartDrag As ManipulatorActivationEventHandling

        ''' <summary>
        ''' On end drag event.
        ''' When called it notify Enddrag as been call.
        ''' </summary>
        ''' <param name="sender">Sender of the event</param>
        Public Event OnEndDrag As ManipulatorActivationEventHandling

        ''' <summary>
        ''' On drag event.
        ''' When called it notify SetDragTranslation as been call.
        ''' </summary>
        ''' <param name="sender">Sender of the event</param>
        ''' <param name="e">Event arguments</param>
        Public Event OnDrag As ManipulatorDragEventHandling

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)

            If disposing Then
                ' Every subscriber is detached, so this component no longer holds references to
                ' them after disposal.
                If Not Me.OnStartDragEvent Is Nothing Then
                    For Each d As [Delegate] In Me.OnStartDragEvent.GetInvocationList()
                        RemoveHandler OnStartDrag, CType(d, ManipulatorActivationEventHandling)
                    Next
                End If


                If Not Me.BeforStartDragEvent Is Nothing Then
                    For Each d As [Delegate] In Me.BeforStartDragEvent.GetInvocationList()
                        RemoveHandler BeforStartDrag, CType(d, ManipulatorActivationEventHandling)
                    Next
                End If

                If Not Me.OnEndDragEvent Is Nothing Then
                    For Each d As [Delegate] In Me.OnEndDragEvent.GetInvocationList()
                        RemoveHandler OnEndDrag, CType(d, ManipulatorActivationEventHandling)
                    Next
                End If

                If Not Me.OnDragEvent Is Nothing Then
                    For Each d As [Delegate] In Me.OnDragEvent.GetInvocationList()
                        RemoveHandler OnDrag, CType(d, ManipulatorDragEventHandling)
                    Next
                End If
            End If
        End Sub
    End Class
End Namespace
