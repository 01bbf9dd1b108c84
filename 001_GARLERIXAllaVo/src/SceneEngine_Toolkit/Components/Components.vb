' Scene-object components that react to the current view, plus one mesh component, all built on
' ViewUpdatableComponent. That base holds an UpdateActivated switch and an Update(viewXForm) entry
' point. Most subclasses read the scene's ray direction and the passed transform array. They bring
' the view axes into the object's parent frame through TransformHelp, then rewrite the object's
' position, rotation, scale, child order, material transparency or button state.
' PredefinedMeshComponent is separate: it swaps its mesh when the chosen predefined mesh changes.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine

Namespace SceneEngine_Toolkit.Components

''' <summary>
''' Maps hover, selection and checked status onto a button's numeric visual state; unlike the other
''' view components here, it does not look at UpdateActivated.
''' </summary>
Public Class ViewStateComponent
    Inherits ViewUpdatableComponent

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' For a toolbar button the chosen state works out as (hovered ? 2 : 0) + (selected or checked
    ''' ? 1 : 0), so a hovered checked button gets 3 and an idle unchecked one gets 0.
    ''' </summary>
    Public Overrides Sub Update(ByVal viewXForm() As Double)
        Dim selectionComp As SelectionComponent

        ' Corner buttons only distinguish hovered (2) from idle (0), and the early Return keeps
        ' them away from the ToolbarButton casts below.
        Dim cornerButton = TryCast(SceneObjectRef, Prefabs.CornerButton)
        If cornerButton IsNot Nothing Then
            If SceneObjectRef.TryGetComponent(selectionComp) Then
                If selectionComp.Hovered Then
                    cornerButton.ChangeState(2)
                Else
                    cornerButton.ChangeState(0)
                End If
            End If
            Return
        End If

        ' Any other object carrying this component must be a ToolbarButton, because CType throws
        ' on a failed reference cast; with no SelectionComponent the state is left as it was.
        If SceneObjectRef.TryGetComponent(selectionComp) Then
            If selectionComp.Selected Then
                If selectionComp.Hovered Then
                    CType(SceneObjectRef, Prefabs.ToolbarButton).ChangeState(3)
                Else
                    CType(SceneObjectRef, Prefabs.ToolbarButton).ChangeState(1)
                End If
            Else
                ' When not selected, a checked button takes the same states a selected one would,
                ' so checked and selected look alike.
                If selectionComp.Hovered Then
                    If CType(SceneObjectRef, Prefabs.ToolbarButton).IsChecked Then
                        CType(SceneObjectRef, Prefabs.ToolbarButton).ChangeState(3)
                    Else
                        CType(SceneObjectRef, Prefabs.ToolbarButton).ChangeState(2)
                    End If
                Else
                    If CType(SceneObjectRef, Prefabs.ToolbarButton).IsChecked Then
                        CType(SceneObjectRef, Prefabs.ToolbarButton).ChangeState(1)
                    Else
                        CType(SceneObjectRef, Prefabs.ToolbarButton).ChangeState(0)
                    End If
                End If
            End If
        End If

    End Sub

End Class

''' <summary>
''' Shared base for components driven by the view transform; subclasses test UpdateActivated
''' themselves at the start of Update.
''' </summary>
Public MustInherit Class ViewUpdatableComponent
    Inherits Component
    Implements IViewUpdatableComponent

    Private _UpdateActivated As Boolean

    Protected Sub New()
        ' Components start active, so Update does its work until a caller turns the flag off.
        UpdateActivated = True
    End Sub

    Public Property UpdateActivated() As Boolean Implements GARLERIX.Eagle.IViewUpdatableComponent.UpdateActivated
        Get
            Return _UpdateActivated
        End Get
        Set(ByVal Value As Boolean)
            _UpdateActivated = Value
        End Set
    End Property

    ''' <summary>
    ''' Receives the view transform array; each subclass decides which entries it reads and whether
    ''' it honours UpdateActivated.
    ''' </summary>
    Public MustOverride Sub Update(ByVal viewXForm() As Double) Implements GARLERIX.Eagle.IViewUpdatableComponent.Update

End Class

'''
''' Changes the order of rendering of the sceneobject's children. Each child is rendered
''' accoring to its parent scene and camera settings. This component should be sure to be
''' the first one to be uodate (before picking and render) and right after the camera update.
'''
Public Class ViewDepthTestComponent
    Inherits ViewUpdatableComponent

    Public Enum DepthOrder_e
        FarthestToClosest
        ClosestToFarthest
    End Enum

    Private _DepthOrder As DepthOrder_e

    Public Sub New()
        DepthOrder = DepthOrder_e.FarthestToClosest
    End Sub

    '''
    ''' The positive direction indicating the depth order.
    ''' A ray passing through each childs is built with this direction. Then it is computed
    ''' the signed distance from one child's transform origin to this ray. This distance
    ''' is used to define the rendering order. (a child with a zero distance thus has a higher
    ''' rendering order priority.)
    '''
    Public Property DepthOrder() As DepthOrder_e
        Get
            Return _DepthOrder
        End Get
        Set(ByVal Value As DepthOrder_e)
            _DepthOrder = Value
        End Set
    End Property

    Public Overrides Sub Update(XForm() As Double)
        If Not UpdateActivated Then Return

        ' The scene ray is brought into this object's own frame so it can be compared with the
        ' children's local positions.
        Dim ray = TransformHelp.TransformRayFromSceneToSceneObject(SceneObjectRef.Scene.Ray, SceneObjectRef)
        ray.direction.Normalize()
        ' Reversing the direction reverses the sort below, turning back-to-front into
        ' front-to-back.
        If DepthOrder = DepthOrder_e.ClosestToFarthest Then ray.direction *= -1

        ' The key (origin - position)·direction is the negated distance along the ray, so the
        ' ascending sort puts the farthest child first: with the ray along +Z from 0, children at
        ' z=1 and z=5 get keys -1 and -5, and the z=5 child is added first. OrderBy is stable, so
        ' ties keep their previous order, and it reads the whole removed sequence before yielding,
        ' so re-adding inside the loop is not seen by the sort.
        For Each sceneObj In SceneObjectRef.RemoveAllChildren.OrderBy(Function(sceneObject) (ray.origin - sceneObject.Transform.Position).DotProduct(ray.direction))
            ' Children are re-added in sorted order, so the child list order itself carries the
            ' drawing order.
            SceneObjectRef.AddChild(sceneObj)
        Next
    End Sub

End Class

''' 
''' Changes the position of the parent sceneObject so it stays at a fixed
''' relative rotation to the parent's parent scene.
'''
Public Class ViewPositionnedComponent
    Inherits ViewUpdatableComponent

    Private _InitialPosition As Vect

    Public Sub New()
    End Sub

    '''
    ''' The initial position of the sceneobject
    ''' Used by the component to find the final position
    '''
    Public Property InitialPosition() As Vect
        Get
            Return _InitialPosition
        End Get
        Set(ByVal Value As Vect)
            _InitialPosition = Value
        End Set
    End Property

    Public Overrides Sub Update(XForm() As Double)
        If UpdateActivated Then
            Dim axisI = Vect.UnitX
            ' The view X axis is taken from the passed transform and then moved into the parent's
            ' frame, so the position computed below is expressed in the frame the Transform lives
            ' in.
            axisI.TransformFromXForm(XForm, False)
            axisI = TransformHelp.TransformVectFromSceneToParentSceneObject(axisI, SceneObjectRef, 1).Normalized

            Dim axisJ = Vect.UnitY
            axisJ.TransformFromXForm(XForm, False)
            ' The view Y axis is negated, so a positive InitialPosition.y moves the object against
            ' view Y.
            axisJ = TransformHelp.TransformVectFromSceneToParentSceneObject(axisJ, SceneObjectRef, 1).Normalized * -1

            ' The third axis is the scene ray direction itself, so InitialPosition.z moves the
            ' object along the line of sight.
            Dim axisK = TransformHelp.TransformVectFromSceneToParentSceneObject(SceneObjectRef.Scene.Ray.direction, SceneObjectRef, 1).Normalized

            ' InitialPosition is read as coordinates in the view frame: x along the view X axis, y
            ' along the negated view Y axis, and z along the viewing ray. For example (2,0,0) puts
            ' the object 2 units along view X from its parent's origin.
            Transform.Position = InitialPosition.x * axisI + InitialPosition.y * axisJ + InitialPosition.z * axisK

        End If
    End Sub

End Class

''' 
''' Changes the transparency of the parent sceneobject, or hides it, according to the
''' angle between the view direction and one of its axes.
'''
Public Class ViewTransparencyComponent
    Inherits ViewUpdatableComponent

    Public Enum ViewTransparencyReference_e
        AxisX
        AxisY
        AxisZ
        NormalX
        NormalY
        NormalZ
    End Enum

    Private _Reference As ViewTransparencyReference_e

    Private m_AngleDegTransparency As Double = 30
    Private m_AngleDegHidden As Double = 10
    ''' <summary>
    ''' These initialisers depend on the degree fields above being set first, giving cached cosines
    ''' of 30 and 10 degrees (about 0.866 and 0.985).
    ''' </summary>
    Private m_CosineTransparency As Double = Math.Cos(m_AngleDegTransparency * Math.PI / 180)
    Private m_CosineHidden As Double = Math.Cos(m_AngleDegHidden * Math.PI / 180)
    ''' <summary>
    ''' NaN marks that the material's own transparency has not yet been captured; the first Update
    ''' that finds a Render3D stores it here for later restoring.
    ''' </summary>
    Private m_DefaultTransparency As Double = Double.NaN
    Private m_DefaultTransparency2D As Double = Double.NaN

    Public Property TransparencyAngleDeg As Double
        Get
            Return m_AngleDegTransparency
        End Get
        Set(value As Double)
            m_AngleDegTransparency = value
            ' Routing through the radian setter keeps the degree value and the cached cosine in
            ' step, so each setter can be used alone.
            TransparencyAngleRad = value * Math.PI / 180
        End Set
    End Property

    Public Property HiddenAngleDeg As Double
        Get
            Return m_AngleDegHidden
        End Get
        Set(value As Double)
            m_AngleDegHidden = value
            HiddenAngleRad = value * Math.PI / 180
        End Set
    End Property

    Public Property TransparencyAngleRad As Double
        Get
            Return m_AngleDegTransparency * Math.PI / 180
        End Get
        Set(value As Double)
            m_AngleDegTransparency = value * 180 / Math.PI
            ' Only the cosine is used in Update, so it is cached here instead of being recomputed
            ' on each call.
            m_CosineTransparency = Math.Cos(value)
        End Set
    End Property

    Public Property HiddenAngleRad As Double
        Get
            Return m_AngleDegHidden * Math.PI / 180
        End Get
        Set(value As Double)
            m_AngleDegHidden = value * 180 / Math.PI
            m_CosineHidden = Math.Cos(value)
        End Set
    End Property

    Public Property Reference() As ViewTransparencyReference_e
        Get
            Return _Reference
        End Get
        Set(ByVal Value As ViewTransparencyReference_e)
            _Reference = Value
        End Set
    End Property

    Public Overrides Sub Update(XForm() As Double)
        If UpdateActivated Then
            Dim render3D As Eagle.SceneEngine.Render3D
            If SceneObjectRef.TryGetComponent(render3D) = True Then

                If Double.IsNaN(m_DefaultTransparency) Then
                    ' Assumes the 3D material is a BaseSpecularMaterial, since DirectCast throws
                    ' otherwise.
                    m_DefaultTransparency = DirectCast(render3D.BaseMaterial, GARLERIX.Eagle.SceneEngine.BaseSpecularMaterial).Transparency
                End If

                If Double.IsNaN(m_DefaultTransparency2D) Then
                    m_DefaultTransparency2D = render3D.BaseMaterial2D.Alpha
                End If

                Dim cosAngle = GetCosineAngle()
                ' Larger cosine means a smaller angle, so an angle at or below HiddenAngleDeg
                ' deactivates the object, one between the two thresholds fades it, and a wider one
                ' restores the captured defaults.
                If cosAngle < m_CosineHidden Then
                    SceneObjectRef.Active = True
                    If cosAngle > m_CosineTransparency Then
                        ' Alpha runs from 0 at the transparency angle to 1 at the hidden angle; at
                        ' 20 degrees with the default thresholds, (0.940 - 0.866) / (0.985 -
                        ' 0.866) gives about 0.62.
                        Dim alpha = (cosAngle - m_CosineTransparency) / (m_CosineHidden - m_CosineTransparency)
                        DirectCast(render3D.BaseMaterial, GARLERIX.Eagle.SceneEngine.BaseSpecularMaterial).Transparency = alpha
                        ' The 2D material gets the complement, so as the 3D part turns transparent
                        ' the 2D alpha drops toward zero.
                        render3D.BaseMaterial2D.Alpha = 1 - alpha
                    Else
                        ' Outside the fade band the values captured on the first update are put
                        ' back, undoing any earlier fade.
                        DirectCast(render3D.BaseMaterial, GARLERIX.Eagle.SceneEngine.BaseSpecularMaterial).Transparency = m_DefaultTransparency
                        render3D.BaseMaterial2D.Alpha = m_DefaultTransparency2D
                    End If
                Else
                    SceneObjectRef.Active = False
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns |d||a| times the cosine (Axis cases) or sine (Normal cases) of the angle between the
    ''' view direction d and the chosen axis a; it matches the thresholds as a true cosine only when
    ''' both are unit length.
    ''' </summary>
    Private Function GetCosineAngle() As Double
        Dim dirLocal = TransformHelp.TransformVectFromSceneToParentSceneObject(SceneObjectRef.Scene.Ray.direction, SceneObjectRef, 1)
        Dim cosAngle As Double
        Select Case Reference
            Case ViewTransparencyReference_e.AxisX
                cosAngle = Math.Abs(dirLocal.DotProduct(Transform.X))
            Case ViewTransparencyReference_e.AxisY
                cosAngle = Math.Abs(dirLocal.DotProduct(Transform.Y))
            Case ViewTransparencyReference_e.AxisZ
                cosAngle = Math.Abs(dirLocal.DotProduct(Transform.Z))
            Case ViewTransparencyReference_e.NormalX
                ' The cross-product length is the sine of the view-to-axis angle, which is the
                ' cosine of the angle between the view and the plane normal to that axis.
                cosAngle = Math.Abs(dirLocal.CrossProduct(Transform.X).Norm)
            Case ViewTransparencyReference_e.NormalY
                cosAngle = Math.Abs(dirLocal.CrossProduct(Transform.Y).Norm)
            Case ViewTransparencyReference_e.NormalZ
                cosAngle = Math.Abs(dirLocal.CrossProduct(Transform.Z).Norm)
        End Select
        Return cosAngle
    End Function

End Class

''' 
''' Changes the rotation of the parent sceneobject so one of its axis always faces the camera.
'''
Public Class ViewOrientedComponent
    Inherits ViewUpdatableComponent

    Public Enum AxisOriented_e
        X
        Y
        Z
    End Enum

    Private _FixedAxis As AxisOriented_e
    Private _OrientedAxis As AxisOriented_e

    ''' <summary>
    ''' With these defaults X stays put, Z turns toward the camera and Y becomes the third axis.
    ''' </summary>
    Public Sub New()
        FixedAxis = AxisOriented_e.X
        OrientedAxis = AxisOriented_e.Z
    End Sub

    Public Property FixedAxis() As AxisOriented_e
        Get
            Return _FixedAxis
        End Get
        Set(ByVal Value As AxisOriented_e)
            _FixedAxis = Value
        End Set
    End Property

    Public Property OrientedAxis() As AxisOriented_e
        Get
            Return _OrientedAxis
        End Get
        Set(ByVal Value As AxisOriented_e)
            _OrientedAxis = Value
        End Set
    End Property

    Public Overrides Sub Update(XForm() As Double)
        If Not UpdateActivated Then Return

        ' Negating the ray direction makes viewVect point from the object back toward the camera,
        ' in the parent's frame.
        Dim viewVect = TransformHelp.TransformVectFromSceneToParentSceneObject(SceneObjectRef.Scene.Ray.direction, SceneObjectRef, 1) * -1
        Dim axisVect_0 = GetFixedAxis()


        ' Distinct axes give a billboard about the fixed axis; equal axes mean nothing is held and
        ' the whole plane faces the view.
        If FixedAxis <> OrientedAxis Then
            ' axisVect_2 is perpendicular to both the view and the fixed axis; this needs the view
            ' not to lie along the fixed axis.
            Dim axisVect_2 = viewVect.CrossProduct(axisVect_0).Normalize
            ' fixed × (view × fixed) is the part of the view vector perpendicular to the fixed
            ' axis, so the oriented axis turns as far toward the camera as the fixed axis allows.
            Dim axisVect_1 = axisVect_0.CrossProduct(axisVect_2).Normalize
            SetOrientedAxis(axisVect_1)
            SetOrthogonalAxis(axisVect_2)
        Else
            SetOrientedPlane(viewVect, XForm)
        End If
    End Sub

    Private Function GetFixedAxis() As Vect
        Dim axisVect_0 As Vect
        Select Case FixedAxis
            Case AxisOriented_e.X
                axisVect_0 = Transform.X
            Case AxisOriented_e.Y
                axisVect_0 = Transform.Y
            Case AxisOriented_e.Z
                axisVect_0 = Transform.Z
        End Select
        Return axisVect_0
    End Function

    ''' <summary>
    ''' Each Rotate is the shortest turn taking the current axis onto newAxis, applied on top of the
    ''' existing rotation.
    ''' </summary>
    Private Sub SetOrientedAxis(ByVal newAxis As Vect)
        Select Case OrientedAxis
            Case AxisOriented_e.X
                Transform.Rotate(Quaternion.RotationBetween(Transform.X, newAxis))
            Case AxisOriented_e.Y
                Transform.Rotate(Quaternion.RotationBetween(Transform.Y, newAxis))
            Case AxisOriented_e.Z
                Transform.Rotate(Quaternion.RotationBetween(Transform.Z, newAxis))
        End Select
    End Sub

    Private Sub SetOrthogonalAxis(ByVal newAxis As Vect)
        ' With enum values X=0, Y=1, Z=2 and two distinct axes, (6 - O - F) Mod 3 is the remaining
        ' index: Oriented Z (2) and Fixed X (0) give 4 Mod 3 = 1, so Y is set.
        Select Case (6 - OrientedAxis - FixedAxis) Mod 3
            Case 0
                Transform.Rotate(Quaternion.RotationBetween(Transform.X, newAxis))
            Case 1
                Transform.Rotate(Quaternion.RotationBetween(Transform.Y, newAxis))
            Case 2
                Transform.Rotate(Quaternion.RotationBetween(Transform.Z, newAxis))
        End Select
    End Sub

    Private Sub SetOrientedPlane(ByVal newAxis As Vect, ByVal XForm() As Double)
        Dim orthoAxis As Vect
        Select Case OrientedAxis
            Case AxisOriented_e.X
                orthoAxis = Vect.UnitY
            Case AxisOriented_e.Y
                orthoAxis = Vect.UnitY
            Case AxisOriented_e.Z
                orthoAxis = Vect.UnitX
        End Select
        ' The reference axis comes from the view transform and is then moved into the parent's
        ' frame, as in ViewPositionnedComponent.
        orthoAxis.TransformFromXForm(XForm, False)
        orthoAxis = TransformHelp.TransformVectFromSceneToParentSceneObject(orthoAxis, SceneObjectRef, 1)
        Select Case OrientedAxis
            Case AxisOriented_e.X
                ' There are two steps. The oriented axis first faces the camera, then the next
                ' axis in X, Y, Z, X order turns onto a view axis across the view: Y onto the view
                ' Y, Z onto the view Y, X onto the view X. With Oriented Z, for example, Z ends
                ' toward the camera and X along the view X.
                Transform.Rotate(Quaternion.RotationBetween(Transform.X, newAxis))
                Transform.Rotate(Quaternion.RotationBetween(Transform.Y, orthoAxis.Normalize))
            Case AxisOriented_e.Y
                Transform.Rotate(Quaternion.RotationBetween(Transform.Y, newAxis))
                Transform.Rotate(Quaternion.RotationBetween(Transform.Z, orthoAxis.Normalize))
            Case AxisOriented_e.Z
                Transform.Rotate(Quaternion.RotationBetween(Transform.Z, newAxis))
                Transform.Rotate(Quaternion.RotationBetween(Transform.X, orthoAxis.Normalize))
        End Select
    End Sub

End Class

''' 
''' Changes the scale of the parent sceneobject so it keep a fixed relative
''' scale factor to the parent's parent scene scale factoe.
'''
Public Class ViewScaledComponent
    Inherits ViewUpdatableComponent

    Private m_initialScale As Vect
    ''' <summary>
    ''' Despite its name, True here means the reference scale is already known and must not be read
    ''' again from the Transform.
    ''' </summary>
    Private m_firstUpdate As Boolean = False

    Public Sub New()
    End Sub

    Public Property FixedScale As Vect
        Get
            Return m_initialScale
        End Get
        Set(value As Vect)
            ' Setting the value it already holds changes nothing, including the flag.
            If Not value = m_initialScale Then
                m_initialScale = value
                m_firstUpdate = True
            End If
        End Set
    End Property

    Public Overrides Sub Update(XForm() As Double)
        If Not UpdateActivated Then Return
        ' XForm must have at least 13 entries; entry 12 is the divisor applied to the reference
        ' scale.
        Dim scale As Double = XForm(12)
        ' On the first update without an explicit FixedScale, the scale the object currently has
        ' becomes the reference.
        If Not m_firstUpdate Then
            m_initialScale = Transform.Scale
            m_firstUpdate = True
        End If
        If scale <> 0 Then
            ' Dividing the stored reference, not the current scale, keeps repeated updates from
            ' compounding: a reference of (1,1,1) with XForm(12) = 2 gives 0.5 on every update; a
            ' zero entry leaves the scale as it was.
            Transform.Scale = m_initialScale / scale
        End If
    End Sub
End Class

''' 
''' Mesh component whose mesh is taken from the predefined meshes.
'''
Public Class PredefinedMeshComponent
    Inherits MeshComponent

    ''' <summary>
    ''' None until a mesh is chosen; Box and the mesh both follow this value.
    ''' </summary>
    Private m_predefinedMesh As PredefinedMeshes.PredefinedMesh_e = PredefinedMeshes.PredefinedMesh_e.None

    Public Shadows Property PredefinedMesh() As PredefinedMeshes.PredefinedMesh_e
        Get
            Return m_predefinedMesh
        End Get
        Set(ByVal Value As PredefinedMeshes.PredefinedMesh_e)
            ' Reassigning the same mesh does nothing, so the current mesh is not disposed and
            ' reloaded.
            If m_predefinedMesh <> Value Then
                m_predefinedMesh = Value
                ' The previous mesh is disposed before m_mesh is handed to TryGetPrefabMesh, so
                ' the old instance must not be used after a change.
                m_mesh?.Dispose()
                PredefinedMeshes.PredefinedMeshModule.TryGetPrefabMesh(m_predefinedMesh, m_mesh)
                ' The acceleration setting held in m_GLaccel is copied onto each newly obtained
                ' mesh.
                If m_mesh IsNot Nothing Then m_mesh.UseGLAcceleration = m_GLaccel
            End If
        End Set
    End Property

    Public ReadOnly Property Box() As GARLERIX.Eagle.AxisAlignBox
        Get
            Dim bbox As GARLERIX.Eagle.AxisAlignBox
            ' The box is fetched anew on each read, and the Try result is not checked, so the
            ' returned box is whatever the call left in bbox.
            PredefinedMeshes.PredefinedMeshModule.TryGetPrefabMeshBox(m_predefinedMesh, bbox)
            Return bbox
        End Get
    End Property


    Public Sub New()
        MyBase.New()
    End Sub

End Class

End Namespace
