' Builds an editable sphere: a child handle carries a manipulator that slides only along X, and
' each drag sets the sphere's radius to the handle's distance from the local origin. The drag then
' rebuilds the sphere mesh and, when a collider exists, refits the collider box around it. A
' right-click on the handle toggles it as "fixed", which rebuilds the fixed-point mask and
' recolours the handle. m_Strectchers links each reference point to its handle's manipulator. The
' drag and click handlers search it by reference to learn which point was touched.
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.Eagle.SceneEngine

Namespace SceneEngine_Toolkit.Prefabs

    Public Class DynamicSphere
        Inherits Eagle.SceneEngine.SceneObject

        Private m_Sphere As Sphere

        ''' <summary>
        ''' Radius is given the value 1 so that OR-ing it into m_FixedPointMask sets a single bit.
        ''' </summary>
        Private Enum SphereReferencePoint As Integer
            Radius = 1
        End Enum

        ''' <summary>
        ''' Holds one entry per reference point, and only Radius exists here. Lookups go from value
        ''' to key by reference equality, so each manipulator must appear once.
        ''' </summary>
        Private m_Strectchers As Dictionary(Of SphereReferencePoint, ManipulatorComponent)

        ''' <summary>
        ''' Toggled by PointFixation, and a point is either in the list once or absent. The mask is
        ''' the OR of the listed enum values: 1 when Radius is fixed, 0 when nothing is.
        ''' </summary>
        Private m_FixedPoints As New List(Of SphereReferencePoint)
        Private m_FixedPointMask As Integer = 0

        ''' <summary>
        ''' While False, every handle gets the same white specular material. While True, the colour
        ''' follows the handle's movement constraint.
        ''' </summary>
        Private m_ColorFreedom As Boolean = False

        Public Overrides Function ToString() As String
            Return "DynamicSphere : {ID:" & ID & "}"
        End Function

        Public Property ColorFreedom As Boolean
            Get
                Return m_ColorFreedom
            End Get
            Set(value As Boolean)
                ' Recolouring runs only on an actual change, so assigning the current value again
                ' does nothing.
                If (value <> m_ColorFreedom) Then
                    m_ColorFreedom = value
                    UpdateColor()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The radius handle is created and registered before the sphere is added. A collider is
        ''' built only when collidable is True, and its initial box spans ±1.25·radius in x and y
        ''' and ±0.75·radius in z. For example, radius 2 gives x,y in [-2.5, 2.5] and z in [-1.5,
        ''' 1.5].
        ''' </summary>
        Public Sub New(radius As Double, Optional collidable As Boolean = False)
            CreateComponent(Of Eagle.SceneEngine.Render3D)()
            CreateComponent(Of ViewDepthTestComponent)()

            m_Strectchers = New Dictionary(Of SphereReferencePoint, ManipulatorComponent)

            Dim origin = New Origin2D(True)
            origin.Metadatas.Name = "Radius"
            Dim manipulator = origin.CreateComponent(Of ManipulatorComponent)
            ' Limiting the handle to X translation keeps its motion on one axis, and the drag
            ' handler reads the radius from the handle's position.
            manipulator.Constraint = ManipulatorComponent.MovementConstraint_e.X_Translation
            AddHandler manipulator.OnDrag, AddressOf OnManipulatorDrag
            Dim click = origin.CreateComponent(Of ClickActionComponent)
            ' A right-click on the handle toggles its fixed state through PointFixation.
            click.RightClickAction = AddressOf Me.PointFixation
            m_Strectchers.Add(SphereReferencePoint.Radius, manipulator)
            AddChild(origin)


            m_Sphere = New Sphere(radius, False)
            AddChild(m_Sphere)

            If collidable Then
                CreateComponent(Of Eagle.SceneEngine.SelectionComponent)()
                Dim collider = CreateCollider(Of Eagle.SceneEngine.BoxCollider)
                collider.AABB = New Eagle.AxisAlignBox(-radius * 1.25, -radius * 1.25, -radius * 0.75, radius * 1.25, radius * 1.25, radius * 0.75)
            End If

            ' At this point m_ColorFreedom still holds its initializer False, so no material is
            ' assigned here. Materials are first set when ColorFreedom changes or when a
            ' right-click occurs.
            If m_ColorFreedom Then UpdateColor()

        End Sub

        Private Sub OnManipulatorDrag(sender As ManipulatorComponent, e As ManipulatorComponent.ManipulatorEventArgs)
            ' The code finds the reference point whose manipulator is the dragging sender. It acts
            ' only when exactly one match exists.
            Dim spheresReferencePoint = (From kp In m_Strectchers Where kp.Value Is sender Select kp.Key).ToList()

            If (spheresReferencePoint.Count = 1) Then
                ' r starts as the current radius, so a point not handled by the Select keeps the
                ' sphere unchanged.
                Dim r = m_Sphere.Radius
                Select Case spheresReferencePoint(0)
                    Case SphereReferencePoint.Radius
                        ' The radius is the length of the handle's position vector. A handle at
                        ' (3,0,0) gives r = 3, and one dragged to (-3,0,0) also gives 3.
                        r = sender.Transform.Position.Norm
                End Select
                m_Sphere.Radius = r

                ' The sphere geometry is regenerated after its Radius changes.
                m_Sphere.UpdateSphere()

                ' The collider is replaced by a cube of side 2r centred on the sphere's position.
                ' For a sphere at (1,0,0) with r = 3, x spans [-2, 4] and y and z span [-3, 3].
                If GetCollider() IsNot Nothing Then DirectCast(GetCollider(), Eagle.SceneEngine.BoxCollider).AABB = New Eagle.AxisAlignBox(m_Sphere.Transform.Position.x - r, m_Sphere.Transform.Position.y - r, m_Sphere.Transform.Position.z - r,
                                                                                                     m_Sphere.Transform.Position.x + r, m_Sphere.Transform.Position.y + r, m_Sphere.Transform.Position.z + r)
            End If

        End Sub

        ''' <summary>
        ''' If sender is Nothing, no point is toggled, but the mask is still rebuilt and the colours
        ''' refreshed.
        ''' </summary>
        Private Sub PointFixation(sender As ClickActionComponent, Tag As String)
            If Not (sender Is Nothing) Then
                ' The manipulator on the clicked object is mapped back to its reference point, and
                ' the method exits unless exactly one point matches.
                Dim manipulator = sender.SceneObjectRef.GetComponent(Of ManipulatorComponent)
                Dim Pointsname = (From kp In m_Strectchers Where kp.Value Is manipulator Select kp.Key).ToList()
                If (Pointsname.Count <> 1) Then Exit Sub

                ' This makes fixation a toggle, so a second right-click on the same handle unfixes
                ' it.
                If m_FixedPoints.Contains(Pointsname(0)) Then
                    m_FixedPoints.Remove(Pointsname(0))
                Else
                    m_FixedPoints.Add(Pointsname(0))
                End If
            End If

            ' The mask is rebuilt from scratch from the list, so it always matches m_FixedPoints
            ' after a click.
            m_FixedPointMask = 0
            For Each pt In m_FixedPoints
                m_FixedPointMask = m_FixedPointMask Or pt
            Next

            UpdateColor()

        End Sub

        ''' <summary>
        ''' For each handle, the 3D material is chosen from ColorFreedom and the handle's
        ''' constraint, and the 2D material from its fixed state. In the constraint branches only
        ''' Albedo differs, and the other specular settings are identical.
        ''' </summary>
        Private Sub UpdateColor()
            Dim m As Eagle.SceneEngine.Render3D

            For Each pt2mnp In m_Strectchers
                m = pt2mnp.Value.SceneObjectRef.GetComponent(Of Eagle.SceneEngine.Render3D)

                If (m_ColorFreedom) Then
                    Select Case pt2mnp.Value.Constraint
                        Case ManipulatorComponent.MovementConstraint_e.View_Translation
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        Case ManipulatorComponent.MovementConstraint_e.YZ_Translation
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 0, 255, 255),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        Case ManipulatorComponent.MovementConstraint_e.ZX_Translation
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 255, 0, 255),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        Case ManipulatorComponent.MovementConstraint_e.Z_Translation
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 0, 0, 255),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        Case ManipulatorComponent.MovementConstraint_e.XY_Translation
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 0),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        Case ManipulatorComponent.MovementConstraint_e.Y_Translation
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 0, 255, 0),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        Case ManipulatorComponent.MovementConstraint_e.X_Translation
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 255, 0, 0),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        Case ManipulatorComponent.MovementConstraint_e.None
                            m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
     .Albedo = Eagle.Color.RGB.FromArgb(255, 0, 0, 0),
     .Ambient = 0.7,
     .Diffuse = 0.4,
     .Specular = 0.9,
     .Shininess = 0.1,
     .Transparency = 0.1,
     .Emission = 0.3,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }

                        ' Constraints not listed, such as the rotation ones, leave the handle's
                        ' existing material as it is.
                        Case Else

                    End Select
                Else
                    m.BaseMaterial = New Eagle.SceneEngine.BaseSpecularMaterial() With {
 .Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
 .Ambient = 0.7,
 .Diffuse = 0.4,
 .Specular = 0.9,
 .Shininess = 0.1,
 .Transparency = 0.1,
 .Emission = 0.3,
 .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
 }
                End If

                ' Unfixed handles share ColorsMgr.OriginMaterial2D. Fixed ones get a new grey
                ' material at 0.8 alpha and line width 5.1.
                If Not (m_FixedPoints.Contains(pt2mnp.Key)) Then
                    m.BaseMaterial2D = ColorsMgr.OriginMaterial2D
                Else
                    m.BaseMaterial2D = New Eagle.SceneEngine.Material2D() With {
     .Red = 0.5,
     .Green = 0.5,
     .Blue = 0.5,
     .Alpha = 0.8,
     .Lighting = Eagle.SceneEngine.LightMode.[Default],
     .LineWidth = 5.1,
     .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
     }
                End If
            Next
        End Sub

        ''' <summary>
        ''' Because the parameter is ByRef, the caller's variable is replaced by a fresh white
        ''' specular material with the same settings used in UpdateColor.
        ''' </summary>
        Private Sub ChangeColorMaterial(ByRef material As Eagle.SceneEngine.BaseSpecularMaterial)
            material = New Eagle.SceneEngine.BaseSpecularMaterial() With {
    .Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
    .Ambient = 0.7,
    .Diffuse = 0.4,
    .Specular = 0.9,
    .Shininess = 0.1,
    .Transparency = 0.1,
    .Emission = 0.3,
    .DepthTest = Eagle.SceneEngine.DepthTestMode.[Default]
    }
        End Sub

    End Class

End Namespace
