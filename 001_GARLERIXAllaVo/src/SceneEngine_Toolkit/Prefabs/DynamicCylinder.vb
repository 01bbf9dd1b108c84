' Builds an editable cylinder: a Cylinder child plus three handle objects (bottom centre, top
' centre, radius) whose drag events reshape or move it. Each handle's ManipulatorComponent is
' stored in m_Strectchers under its reference point, and OnManipulatorDrag maps the dragging
' manipulator back to that key to decide whether to translate, change height or change radius.
' After each change, the optional BoxCollider is refitted to the cylinder's new bounds.
' Right-clicking a handle toggles it in the fixed-point list, and UpdateColor repaints every
' handle from that list, its movement constraint and ColorFreedom.
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.Eagle_Toolkit
Imports GARLERIX.Eagle

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Scene object that owns the cylinder mesh and its three drag handles as children; the
    ''' handles' positions and the cylinder's Height, Radius and position are kept in step by hand,
    ''' not by parenting.
    ''' </summary>
    Public Class DynamicCylinder
        Inherits SceneObject

        Public Overrides Function ToString() As String
            Return "DynamicCylinder : {ID:" & ID & "}"
        End Function

        ''' <summary>
        ''' Values are distinct powers of two so several fixed points can be OR-ed into one mask,
        ''' e.g. CenterMin and Radius give 1 Or 4 = 5.
        ''' </summary>
        Private Enum CylinderReferencePoint
            CenterMin = 1
            CenterMax = 2
            Radius = 4
        End Enum

        Private m_Cylinder As Cylinder
        ''' <summary>
        ''' Keyed by reference point, valued by the handle's manipulator; drag and click callbacks
        ''' search this by value to learn which handle fired.
        ''' </summary>
        Private m_Strectchers As Dictionary(Of CylinderReferencePoint, ManipulatorComponent)
        ''' <summary>
        ''' Reference points toggled by right-click; UpdateColor draws these handles with a grey 2D
        ''' material.
        ''' </summary>
        Private m_FixedPoints As New List(Of CylinderReferencePoint)
        ''' <summary>
        ''' Bitwise OR of every entry in m_FixedPoints, rebuilt from scratch whenever the list
        ''' changes.
        ''' </summary>
        Private m_FixedPointMask As Integer = 0

        Private m_ColorFreedom As Boolean = False
        Public Property ColorFreedom As Boolean
            Get
                Return Me.m_ColorFreedom
            End Get
            Set(value As Boolean)
                ' Repaints only on an actual change, so setting the same value twice does no work.
                If value <> m_ColorFreedom Then
                    m_ColorFreedom = value
                    UpdateColor()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Forwards to the cylinder mesh only; the handles keep the materials set in UpdateColor.
        ''' </summary>
        Public WriteOnly Property BaseMaterial As Material
            Set(value As Material)
                m_Cylinder.BaseMaterial = value
            End Set
        End Property
        Public WriteOnly Property BaseMaterial2D As Material2D
            Set(value As Material2D)
                m_Cylinder.BaseMaterial2D = value
            End Set
        End Property


        Public ReadOnly Property Radius As Double
            Get
                Return Me.m_Cylinder.Radius
            End Get
        End Property

        ''' <summary>
        ''' Setting the centre moves the cylinder and rebuilds all three handle positions around it;
        ''' the radius handle is reset onto the +X side at the bottom level, whatever direction it
        ''' was dragged to before.
        ''' </summary>
        Public Property Center As Vect
            Get
                Return Me.m_Cylinder.Transform.Position
            End Get
            Set(value As Vect)
                Me.m_Cylinder.Transform.Position = value
                ' Bottom and top handles sit half the height below and above the centre, e.g.
                ' centre (1,1,5) with height 4 gives (1,1,3) and (1,1,7).
                Me.m_Strectchers(CylinderReferencePoint.CenterMin).Transform.Position = value + New Vect(0, 0, -Me.m_Cylinder.Height / 2)
                Me.m_Strectchers(CylinderReferencePoint.CenterMax).Transform.Position = value + New Vect(0, 0, Me.m_Cylinder.Height / 2)
                Me.m_Strectchers(CylinderReferencePoint.Radius).Transform.Position = value + New Vect(Me.m_Cylinder.Radius, 0, -Me.m_Cylinder.Height / 2)

                ' Collider is refitted to the exact cylinder extents (centre ± radius in X and Y,
                ' ± half height in Z); the cast assumes the collider is the BoxCollider made in
                ' the constructor.
                If Me.GetCollider() IsNot Nothing Then DirectCast(Me.GetCollider(), BoxCollider).AABB = New AxisAlignBox(
                    Me.m_Cylinder.Transform.Position.x - Me.m_Cylinder.Radius,
                    Me.m_Cylinder.Transform.Position.y - Me.m_Cylinder.Radius,
                    Me.m_Cylinder.Transform.Position.z - Me.m_Cylinder.Height * 0.5,
                    Me.m_Cylinder.Transform.Position.x + Me.m_Cylinder.Radius,
                    Me.m_Cylinder.Transform.Position.y + Me.m_Cylinder.Radius,
                    Me.m_Cylinder.Transform.Position.z + Me.m_Cylinder.Height * 0.5
                )

            End Set
        End Property

        ''' <summary>
        ''' Turns the editor into a base-only handle: the top handle is switched off, so height can
        ''' no longer be dragged, and the bottom handle moves in the XY plane, which the CenterMin
        ''' drag branch turns into a translation of the whole cylinder.
        ''' </summary>
        Public Sub SetAsConstraint()
            Me.m_Strectchers(CylinderReferencePoint.CenterMax).SceneObjectRef.Active = False
            Me.m_Strectchers(CylinderReferencePoint.CenterMin).Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
        End Sub

        ''' <summary>
        ''' Creates the three handles before the cylinder mesh; each gets a view-scaled marker, a
        ''' constrained manipulator wired to OnManipulatorDrag and a right-click action wired to
        ''' PointFixation.
        ''' </summary>
        Public Sub New(height As Double, radius As Double, Optional collidable As Boolean = False)

            Me.CreateComponent(Of Render3D)()
            Me.CreateComponent(Of ViewDepthTestComponent)()
            Me.m_Strectchers = New Dictionary(Of CylinderReferencePoint, ManipulatorComponent)
            'Center Min
            Dim strecher As New Origin2D(True)
            strecher.Metadatas.Name = "Center Min"
            ' Bottom centre handle starts at -height/2 on Z, e.g. height 4 puts it at (0,0,-2),
            ' matching the cylinder centred at the origin.
            strecher.Transform.Position = New Vect(0, 0, -height / 2)
            strecher.CreateComponent(Of ViewScaledComponent)()
            Dim manip As ManipulatorComponent

            manip = strecher.CreateComponent(Of ManipulatorComponent)()
            ' Z-only movement keeps the bottom handle on the cylinder axis.
            manip.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Translation
            AddHandler manip.OnDrag, AddressOf OnManipulatorDrag
            ' Right-click toggles this handle as a fixed point through PointFixation.
            strecher.CreateComponent(Of ClickActionComponent)().RightClickAction = AddressOf PointFixation

            'Manip
            Me.m_Strectchers.Add(CylinderReferencePoint.CenterMin, manip)
            Me.AddChild(strecher)

            'Center Max
            strecher = New Origin2D(True)
            strecher.Metadatas.Name = "Center Max"
            strecher.Transform.Position = New Vect(0, 0, height / 2)
            strecher.CreateComponent(Of ViewScaledComponent)()
            manip = strecher.CreateComponent(Of ManipulatorComponent)()
            manip.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Translation
            AddHandler manip.OnDrag, AddressOf OnManipulatorDrag
            strecher.CreateComponent(Of ClickActionComponent)().RightClickAction = AddressOf PointFixation
            'Manip
            Me.m_Strectchers.Add(CylinderReferencePoint.CenterMax, manip)
            Me.AddChild(strecher)

            'radius 
            strecher = New Origin2D(True)
            strecher.Metadatas.Name = "Radius"
            ' Radius handle sits on the bottom plane at distance radius along +X, so its distance
            ' to the bottom handle equals the radius.
            strecher.Transform.Position = New Vect(radius, 0, -height / 2)
            strecher.CreateComponent(Of ViewScaledComponent)()
            manip = strecher.CreateComponent(Of ManipulatorComponent)()

            ' XY movement keeps the radius handle in the bottom plane, so the distance computed on
            ' drag stays horizontal.
            manip.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation

            AddHandler manip.OnDrag, AddressOf OnManipulatorDrag
            strecher.CreateComponent(Of ClickActionComponent)().RightClickAction = AddressOf PointFixation
            'Manip
            Me.m_Strectchers.Add(CylinderReferencePoint.Radius, manip)

            Me.AddChild(strecher)


            ' The mesh is created after the handles but before the collider, and the drag handler
            ' reads its Height and Radius as the current shape.
            m_Cylinder = New Cylinder(height, radius, False)
            Me.AddChild(m_Cylinder)

            ' Collision and selection exist only when requested; every later collider update
            ' checks GetCollider for Nothing for this reason.
            If collidable Then
                Me.CreateComponent(Of SelectionComponent)()
                Dim collider = Me.CreateCollider(Of BoxCollider)()
                ' Initial box is padded: ±1.25 × radius in X and Y and ±0.75 × height in Z, e.g.
                ' radius 2, height 4 gives ±2.5 and ±3; the first drag or Center set replaces it
                ' with the exact bounds.
                collider.AABB = New AxisAlignBox(-radius * 1.25,
                                                 -radius * 1.25,
                                                 -height * 0.75,
                                                 radius * 1.25,
                                                 radius * 1.25,
                                                 height * 0.75)
            End If
            If m_ColorFreedom = True Then
                Me.UpdateColor()
            End If
        End Sub


        ''' <summary>
        ''' Recomputes the cylinder from whichever handle moved, then applies height and radius and
        ''' refits the collider; the handle has already been moved by the manipulator when this
        ''' runs.
        ''' </summary>
        Private Sub OnManipulatorDrag(sender As ManipulatorComponent, e As ManipulatorComponent.ManipulatorEventArgs)

            ' Reverse lookup from manipulator to reference point; a sender not in the dictionary
            ' yields an empty list and the drag is ignored.
            Dim affectedReference = m_Strectchers.Where(Function(kp) kp.Value Is sender).Select(Function(kp) kp.Key).ToList()

            Dim Point As Vect

            If affectedReference.Count = 1 Then

                Dim height As Double = Me.m_Cylinder.Height
                Dim radius As Double = Me.m_Cylinder.Radius
                Select Case affectedReference.First()
                    Case CylinderReferencePoint.CenterMin
                        ' Offset of the radius handle from the centre is taken before the centre
                        ' moves, so the handle can be carried along unchanged.
                        Dim d = Me.m_Strectchers(CylinderReferencePoint.Radius).Transform.Position - Me.m_Cylinder.Transform.Position
                        ' Dragging the bottom translates the cylinder instead of resizing it: the
                        ' centre goes half a height above the handle, e.g. height 4 and handle at
                        ' z=1 put the centre at z=3.
                        Me.m_Cylinder.Transform.Position = sender.Transform.Position + New Vect(0, 0, Me.m_Cylinder.Height * 0.5)
                        Intersection.ProjectionPointOnPlane(
                             Me.m_Strectchers(CylinderReferencePoint.Radius).Transform.Position,
                             Vect.UnitZ,
                             sender.Transform.Position,
                             Point
                          )

                        ' Radius handle keeps its old offset from the moved centre, so the radius
                        ' is unchanged.
                        Me.m_Strectchers(CylinderReferencePoint.Radius).Transform.Position = Me.m_Cylinder.Transform.Position + d
                        ' Top handle goes one full height above the bottom one, e.g. z=1 + 4 = 5,
                        ' keeping the height as it was.
                        Me.m_Strectchers(CylinderReferencePoint.CenterMax).Transform.Position = sender.Transform.Position + New Vect(0, 0, Me.m_Cylinder.Height)

                    Case CylinderReferencePoint.CenterMax
                        Point = Me.m_Strectchers(CylinderReferencePoint.CenterMin).Transform.Position
                        ' Height is the distance between the two centre handles, e.g. bottom
                        ' (0,0,-2) and top dragged to (0,0,3) give 5.
                        height = (sender.Transform.Position - Point).Norm
                        ' Centre becomes the midpoint of the two handles, (0,0,0.5) in that
                        ' example; the radius handle is left at its old place on the bottom plane.
                        Me.m_Cylinder.Transform.Position = (sender.Transform.Position + Point) / 2.0

                    Case CylinderReferencePoint.Radius
                        Point = Me.m_Strectchers(CylinderReferencePoint.CenterMin).Transform.Position
                        ' Radius is the distance from the bottom handle to the radius handle, e.g.
                        ' bottom (0,0,-2) and handle at (3,4,-2) give 5.
                        radius = (sender.Transform.Position - Point).Norm

                End Select

                ' Branches that did not change a dimension write back the values read above, so
                ' both are always reassigned before the rebuild.
                Me.m_Cylinder.Height = height
                Me.m_Cylinder.Radius = radius
                ' Rebuilds the mesh from the new Height and Radius; without it only the stored
                ' values would change.
                Me.m_Cylinder.UpdateCylinder()

                ' Refits the collider with the local height and radius just computed, so it
                ' matches the rebuilt cylinder.
                If Me.GetCollider() IsNot Nothing Then DirectCast(Me.GetCollider(), BoxCollider).AABB = New AxisAlignBox(
                    Me.m_Cylinder.Transform.Position.x - radius,
                    Me.m_Cylinder.Transform.Position.y - radius,
                    Me.m_Cylinder.Transform.Position.z - height * 0.5,
                    Me.m_Cylinder.Transform.Position.x + radius,
                    Me.m_Cylinder.Transform.Position.y + radius,
                    Me.m_Cylinder.Transform.Position.z + height * 0.5
                )
            End If
        End Sub

        ''' <summary>
        ''' Toggles the clicked handle in the fixed-point list, rebuilds the mask and repaints; with
        ''' a Nothing sender it only rebuilds the mask and repaints without toggling.
        ''' </summary>
        Private Sub PointFixation(sender As ClickActionComponent, Tag As String)
            If sender Is Nothing Then
                Me.m_FixedPointMask = 0
                For Each Point In Me.m_FixedPoints
                    Me.m_FixedPointMask = m_FixedPointMask Or Point
                Next
                Me.UpdateColor()
                Return
            End If
            ' The click component and the manipulator live on the same handle object, so the
            ' manipulator is found through the shared scene object and then mapped to its
            ' reference point.
            Dim Manip = sender.SceneObjectRef.GetComponent(Of ManipulatorComponent)()
            Dim affectedReference = m_Strectchers.Where(Function(kp) kp.Value Is Manip).Select(Function(kp) kp.Key).ToList()
            If affectedReference.Count = 1 Then

                ' A second right-click on the same handle removes it, so each point appears at
                ' most once in the list.
                If Me.m_FixedPoints.Contains(affectedReference(0)) Then
                    Me.m_FixedPoints.Remove(affectedReference(0))
                Else
                    Me.m_FixedPoints.Add(affectedReference(0))
                End If

                ' Mask is cleared and refilled from the whole list rather than updated by one bit.
                Me.m_FixedPointMask = 0
                For Each Point In Me.m_FixedPoints
                    Me.m_FixedPointMask = m_FixedPointMask Or Point
                Next
                Me.UpdateColor()
            End If


        End Sub

        ''' <summary>
        ''' Repaints every handle: the 3D material is chosen by ColorFreedom and the handle's
        ''' constraint, the 2D material by whether the handle is fixed.
        ''' </summary>
        Private Sub UpdateColor()
            For Each kp In Me.m_Strectchers
                ' Each handle's Render3D is reached through the manipulator's scene object.
                Dim render As Render3D = kp.Value.SceneObjectRef.GetComponent(Of Render3D)()
                If m_ColorFreedom = True Then
                    ' With ColorFreedom on, each constraint kind gets its own albedo while the
                    ' other material settings stay the same; a constraint with no case here leaves
                    ' the current material in place.
                    Select Case kp.Value.Constraint
                        Case ManipulatorComponent.MovementConstraint_e.View_Translation
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                        Case ManipulatorComponent.MovementConstraint_e.YZ_Translation
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 0, 255, 255),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                        Case ManipulatorComponent.MovementConstraint_e.ZX_Translation
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 255, 0, 255),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                        Case ManipulatorComponent.MovementConstraint_e.Z_Translation
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 0, 0, 255),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                        Case ManipulatorComponent.MovementConstraint_e.XY_Translation
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 255, 255, 0),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                        Case ManipulatorComponent.MovementConstraint_e.Y_Translation
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 0, 255, 0),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                        Case ManipulatorComponent.MovementConstraint_e.X_Translation
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 255, 0, 0),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                        Case ManipulatorComponent.MovementConstraint_e.None
                            render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 0, 0, 0),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                            }
                    End Select

                Else
                    ' With ColorFreedom off, every handle gets the same material regardless of its
                    ' constraint.
                    render.BaseMaterial = New BaseSpecularMaterial With {
                                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
                                .Ambient = 0.7,
                                .Diffuse = 0.4,
                                .Specular = 0.9,
                                .Shininess = 0.1,
                                .Transparency = 0.1,
                                .Emission = 0.3,
                                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
                           }

                End If

                ' Unfixed handles use the shared origin material; fixed ones get a grey, partly
                ' transparent, thicker-lined material drawn in front of the scene.
                If Not Me.m_FixedPoints.Contains(kp.Key) Then
                    render.BaseMaterial2D = ColorsMgr.OriginMaterial2D
                Else
                    render.BaseMaterial2D = New Material2D With {.Red = 0.5, .Green = 0.5, .Blue = 0.5, .Alpha = 0.8, .Lighting = LightMode.Scene, .LineWidth = 5.1, .DepthTest = SceneEngine.DepthTestMode.AlwaysFront}
                End If

            Next
        End Sub


        ''' <summary>
        ''' Because the parameter is ByRef, the caller's variable is replaced by a new material with
        ''' the same settings UpdateColor uses when ColorFreedom is off.
        ''' </summary>
        Private Sub ChangeColorMaterial(ByRef material As BaseSpecularMaterial)
            material = New BaseSpecularMaterial With {
                .Albedo = GARLERIX.Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
                .Ambient = 0.7,
                .Diffuse = 0.4,
                .Specular = 0.9,
                .Shininess = 0.1,
                .Transparency = 0.1,
                .Emission = 0.3,
                .DepthTest = SceneEngine.DepthTestMode.AlwaysFront
            }
        End Sub


    End Class
End Namespace
