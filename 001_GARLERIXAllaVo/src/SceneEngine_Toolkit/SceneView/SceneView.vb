Option Explicit On
Option Strict On

Imports GARLERIX.AllaVo.Eagle_Toolkit
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Enums
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine


Namespace SceneEngine_Toolkit.SceneView
    Public Class SceneView

        'The link from scenes to views is currently not " scene -> view parsing all objects in the scene "... instead, it is the view rendering the 
        ' objects of the scene!
        Private m_Views As Dictionary(Of Object, IViewAdapter)

        Public ReadOnly Scene As New Scene

        Public Property ActiveView As IViewAdapter

        'This is a good way to link the scene to a view, however i don't like it that much, can we get something better?
        Public Function LinkSceneToView(ByVal view As Object) As Object
            ' Created on first link; UnlinkToAllViews sets it back to Nothing.
            If (m_Views Is Nothing) Then
                m_Views = New Dictionary(Of Object, IViewAdapter)
            End If
            ' Only AxELVENOVue3D controls get an adapter; any other object is ignored, and the result
            ' is always Nothing. Linking the same control twice makes Dictionary.Add throw.
            If TypeOf view Is AxELVENOVueLib.AxELVENOVue3D Then
                m_Views.Add(view, New SceneView_ELVENOVue3DAdapter(Me, CType(view, AxELVENOVueLib.AxELVENOVue3D)))
            End If
            Return Nothing
        End Function

        Public Sub UnlinkToAllViews()
            If m_Views IsNot Nothing Then
                For Each View In m_Views.Values
                    View.Unlink()
                Next
                m_Views = Nothing
                ActiveView = Nothing
            End If
        End Sub
        Public Sub UnlinkToView(view As Object)
            If view IsNot Nothing Then
                If m_Views IsNot Nothing Then
                    If m_Views.ContainsKey(view) Then
                        If ActiveView Is m_Views(view) Then ActiveView = Nothing
                        m_Views(view).Unlink()
                        m_Views.Remove(view)
                    End If
                End If
            End If
        End Sub
        Public Sub RedrawAllViews(Optional activeFirst As Boolean = False)
            If m_Views IsNot Nothing Then
                ' The active view is redrawn first and then again with all the others, so it is
                ' drawn twice when it is also linked.
                If activeFirst Then
                    If (ActiveView IsNot Nothing) Then
                        ActiveView.Redraw()
                    End If
                    For Each View In m_Views.Values
                        View.Redraw()
                    Next
                Else
                    For Each View In m_Views.Values
                        View.Redraw()
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' With no active view the key goes to every linked view; with none linked it does nothing.
        ''' </summary>
        Public Sub OrientActiveView(key As String)
            If ActiveView Is Nothing AndAlso m_Views IsNot Nothing Then
                For Each View In m_Views.Values
                    View.Orient(key)
                Next
            ElseIf ActiveView IsNot Nothing Then
                ActiveView.Orient(key)
            End If
        End Sub
        Public Sub ZoomToFit()
            If ActiveView Is Nothing AndAlso m_Views IsNot Nothing Then
                For Each View In m_Views.Values
                    View.ZoomToFit()
                Next
            ElseIf ActiveView IsNot Nothing Then
                ActiveView.ZoomToFit()
            End If
        End Sub
        Public Overridable Sub MouseDown(x As Double, y As Double, button As MouseButton_e)
            ' Only the left button selects the hovered object; other buttons on a hovered object
            ' fall to the deselect branch.
            If Scene.Hover.HasHovered AndAlso button = MouseButton_e.LEFT Then
                Dim hovered As SceneObject = Scene.Hover.HoveredObject
                Scene.Selection.SelectOne(hovered)
                SelectionAction?.Invoke(hovered)
                'Perform Click actions!
                Dim ClickAction As ClickActionComponent = Nothing
                If hovered.TryGetComponent(ClickAction) Then
                    ClickAction.Invoke(button)
                End If
            Else
                Scene.Selection.SelectOne(Nothing)
                ' Clicking empty space hides the cube selector except with the middle button;
                ' TryCast because only SceneViewUI has one.
                If Not (button = MouseButton_e.MIDDLE) Then TryCast(Me, SceneViewUI)?.DisableCubeSelector()
            End If
            ' Redraws only when the scene reports pending changes.
            If Scene.ConsumeChanges Then RedrawAllViews(True)
        End Sub
        Public Overridable Sub MouseUp(x As Double, y As Double, button As MouseButton_e)
            Dim hovered As SceneObject = Scene.Hover.HoveredObject
            If hovered IsNot Nothing Then
                Dim manipulator As ManipulatorComponent = Nothing
                If hovered.TryGetComponent(manipulator) Then
                    manipulator.EndDrag()
                    Scene.ComputeAABB()
                End If
                ' Deselecting here ends dragging, because MouseMove only drags while something is
                ' selected.
                Scene.Selection.Deselect(hovered) 'Should be the only caller to stop dragging!
            End If
            If Scene.ConsumeChanges Then RedrawAllViews(True)
        End Sub
        Public Overridable Sub MouseMove(x As Double, y As Double, XForm As Double())
            Dim ray As GARLERIX.Eagle.Ray = GetRayFromScreenCoordinates(x, y, XForm)
            ' Unbounds the ray both ways, replacing the near and far set from the scene box.
            ray.near = Double.MinValue
            ray.far = Double.MaxValue
            Scene.Ray = ray
            Dim hovered As SceneObject = Scene.Hover.HoveredObject
            ' While something is selected and hovered, moves drive the manipulator and hover is
            ' not updated; the first move starts the drag.
            If hovered IsNot Nothing AndAlso Scene.Selection.HasSelected Then
                Dim manipulator As ManipulatorComponent = Nothing
                If hovered.TryGetComponent(manipulator) Then
                    If manipulator.InDrag Then
                        manipulator.SetDragPosition()
                    Else
                        manipulator.StartDrag(True)
                    End If
                End If
            Else
                Scene.Hover.HoverOne(GetNearestCollision(Scene.Ray, True))
            End If
            RedrawAllViews(True)
        End Sub
        Public Overridable Sub KeyDown(keyValue As Integer)
            ' Space shows the cube selector and F zooms to fit. Only SceneViewUI acts on them.
            If keyValue = Keys.Space Then
                TryCast(Me, SceneViewUI)?.CubeSelector(Nothing, Nothing)
            ElseIf keyValue = Keys.F Then
                TryCast(Me, SceneViewUI)?.ZoomFit(Nothing, Nothing)
            End If
        End Sub
        Public SelectionAction As Action(Of SceneObject)

        ''' <summary>
        ''' Recursive: each object's collider is tested with the ray in that object's local space,
        ''' and that local ray is passed on to its children. Inactive objects (when onlyVisible) and
        ''' objects without a collider return Nothing and hide their children. A hit farther than
        ''' shortestTravel is rejected; shortestTravel is ByRef so all branches share the closest
        ''' distance.
        ''' </summary>
        Protected Overridable Function GetNearestCollision(ray As Ray, onlyVisible As Boolean, Optional sceneObj As SceneObject = Nothing, Optional ByRef shortestTravel As Double = Double.MaxValue) As SceneObject
            'If no limit and no result -> root is null and we wait for a collision of some sort 
            Dim result As SceneObject = Nothing
            Dim travel As Double = 0
            If sceneObj Is Nothing Then
                'Evaluate all objects in the scene when applicable.
                'Particular case : defining the scene to be the root and iterate over it's children for performance reasons -> could just call with the root set manually.
                For Each obj In Scene.GetAllObjects()
                    Dim temp As SceneObject = GetNearestCollision(ray, onlyVisible, obj, shortestTravel)
                    If temp IsNot Nothing Then
                        result = temp
                    End If
                Next
            Else
                'Ignore if not visible.
                If onlyVisible AndAlso (Not sceneObj.Active) Then Return Nothing
                'Evaluate if ray collides with collider.
                Dim collider As Collider = Nothing
                If Not (sceneObj.TryGetCollider(collider)) Then Return Nothing
                'Transform the ray by sceneobject position.
                Dim localRay As Ray = sceneObj.Transform.ApplyTo(ray, True)
                'Ignore if no collision.
                If Not collider.IsColliding(localRay, travel) OrElse travel > shortestTravel Then
                    Exit Function
                End If
                'If any children, iterate over them.
                If sceneObj.Children.Count > 0 Then
                    ' A parent with children only yields a hit child, never itself; if no child
                    ' hits, it returns Nothing.
                    For Each obj In sceneObj.Children
                        Dim temp As SceneObject = GetNearestCollision(localRay, onlyVisible, obj, shortestTravel)
                        If temp IsNot Nothing Then
                            result = temp
                        End If
                    Next
                Else
                    'Else return the collider object and save the travel distance.
                    If (result Is Nothing) Then
                        result = sceneObj
                    End If
                    shortestTravel = travel
                End If
            End If
            Return result
        End Function

        Public Overridable Sub Draw(ByRef XForm As Double())
            ' The screen point is fixed at (1, 1) and near/far are opened up, so Scene.Ray is set
            ' before components update.
            Dim ray As GARLERIX.Eagle.Ray = Me.GetRayFromScreenCoordinates(1, 1, XForm)
            ray.near = Double.MinValue  'There is no near here!
            ray.far = Double.MaxValue   'There is no FAR here!
            Scene.Ray = ray
            For Each obj In Scene.GetAllObjects()
                obj.UpdateComponents(XForm, True)
            Next
            Scene.Draw(0)
        End Sub

        'Not thread safe!
        Public Function GetRayFromScreenCoordinates(screenX As Double, screenY As Double, ByRef XForm As Double()) As GARLERIX.Eagle.Ray
            Dim viewDir As Vect = Vect.UnitZ
            Dim correctXY As New GARLERIX.Eagle.Vect(screenX, screenY, 0)
            viewDir.TransformFromXForm(XForm, False)  'No translatioins on dirs...
            viewDir.Normalize()
            'correctXY -> scale to his real value? without translation if the XForm is given as such : yes, as such because of the scale-translation order!
            correctXY.TransformFromXForm(XForm, True)
            ' Moves the screen point onto the plane through the scene box centre, facing the view
            ' direction.
            Intersection.ProjectionPointOnPlane(correctXY, viewDir, New Eagle.Vect((Scene.GetBox().xmin + Scene.GetBox().xmax) / 2, (Scene.GetBox().ymin + Scene.GetBox().ymax) / 2, (Scene.GetBox().zmin + Scene.GetBox().zmax) / 2), correctXY)
            Dim ray As New GARLERIX.Eagle.Ray With {.origin = correctXY, .direction = viewDir}
            ' max is the largest absolute box coordinate; for x -3..5, y 0..2, z -1..1 it is 5,
            ' giving near -5, far 5 and an origin 5 units behind the plane.
            Dim max As Double = Eagle.Math.Max(New Double() {System.Math.Abs(Scene.GetBox().xmin), System.Math.Abs(Scene.GetBox().xmax), System.Math.Abs(Scene.GetBox().ymin), System.Math.Abs(Scene.GetBox().ymax), System.Math.Abs(Scene.GetBox().zmin), System.Math.Abs(Scene.GetBox().zmax)})
            ray.far = max
            ray.near = -ray.far
            'OK Now move the ray back -> to make the comparisons in 3d easier and less prone to slow-down because of comparison checks!
            'Use the view direction
            ray.origin -= (ray.direction * max)
            Return ray
        End Function

    End Class

End Namespace
