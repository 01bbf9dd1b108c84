' Builds an editable cone in the scene from a Cone child and four draggable handle objects: two
' sit on the axis at the bottom and top centres, and two sit on the bottom and top rims. Each
' handle carries a ManipulatorComponent whose OnDrag goes to OnManipulatorDrag, which reads the
' handle positions back into the cone's height, radii and position, rebuilds the cone and refits
' the optional box collider. A right click on a handle goes to PointFixation, which toggles that
' handle in the fixed set and repaints. UpdateColor assigns the handle materials from ColorFreedom
' and the fixed set.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.Eagle_Toolkit
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs
	''' <summary>
	''' A scene object that owns its cone and handles as children, so moving it moves the whole
	''' assembly.
	''' </summary>
	Public Class DynamicCone
		Inherits SceneObject

#Region " Private members "
		''' <summary>
		''' These are powers of two so fixed points can be OR-ed into m_FixedPointMask as
		''' independent bits. CenterMin and RadiusMin belong to the bottom end (z = -height/2 at
		''' build time), and CenterMax and RadiusMax belong to the top.
		''' </summary>
		Private Enum ConeReferencePoint
			CenterMin = 1
			CenterMax = 2
			RadiusMin = 4
			RadiusMax = 8
		End Enum

		''' <summary>
		''' The rendered cone; the drag handler reads its Height, RadiusMin and RadiusMax,
		''' overwrites them and rebuilds it with UpdateCone.
		''' </summary>
		Private m_Cone As Cone

		''' <summary>
		''' Maps each reference point to the manipulator on its handle. The handlers find the
		''' touched point by reference equality on the manipulator, so each manipulator must appear
		''' under one key only.
		''' </summary>
		Private m_Strectchers As Dictionary(Of ConeReferencePoint, ManipulatorComponent)

		''' <summary>
		''' Reference points toggled fixed by right click; PointFixation removes a point that is
		''' already present, so it never holds duplicates.
		''' </summary>
		Private m_FixedPoints As New List(Of ConeReferencePoint)
		''' <summary>
		''' Bitwise OR of the fixed points, rebuilt from m_FixedPoints on every toggle; for example,
		''' CenterMin and RadiusMax fixed gives 1 Or 8 = 9.
		''' </summary>
		Private m_FixedPointMask As Integer = 0

		''' <summary>
		''' When False every handle is drawn white; when True each handle's 3D colour follows its
		''' movement constraint.
		''' </summary>
		Private m_ColorFreedom As Boolean = False
#End Region

		''' <summary>
		''' Yields, for example, "DynamicCone : {ID:7}" for an object whose ID is 7.
		''' </summary>
		Public Overrides Function ToString() As String
			Return "DynamicCone : {ID:" & Me.ID & "}"
		End Function

		''' <summary>
		''' Identifies if "ColorFreedom" option is enabled (manipulators colored by their movement constraint, otherwise white)
		''' </summary>
		Public Property ColorFreedom() As Boolean
			Get
				Return Me.m_ColorFreedom
			End Get

			Set(ByVal value As Boolean)
				' Repaints only on an actual change, so setting the same value again does no work.
				If (value <> Me.m_ColorFreedom) Then
					Me.m_ColorFreedom = value
					UpdateColor()
				End If
			End Set
		End Property

		''' <summary>
		''' Places the four handles around the origin with the cone centred on it, wiring each
		''' handle to the shared drag and right-click handlers. radiusMin is the bottom radius and
		''' radiusMax the top one.
		''' </summary>
		Public Sub New(ByVal height As Double, ByVal radiusMin As Double, ByVal radiusMax As Double, Optional ByVal collidable As Boolean = False)
			MyBase.New()

			Me.CreateComponent(Of Render3D)()
			Me.CreateComponent(Of ViewDepthTestComponent)()

			Me.m_Strectchers = New Dictionary(Of ConeReferencePoint, ManipulatorComponent)

			Dim refPoint As Origin2D
			Dim refPointPosition As Vect
			Dim ManipCmp As ManipulatorComponent

			'Cone center
			refPoint = New Origin2D(True)
			refPoint.Metadatas.Name = "Center Min"
			' The bottom centre sits half the height below the origin and the top centre half
			' above, so the two centres start exactly height apart.
			refPointPosition = New Vect(0, 0, -height / 2)
			refPoint.Transform.Position = refPointPosition
			'Adding of manipulator
			ManipCmp = refPoint.CreateComponent(Of ManipulatorComponent)()
			' Centre handles slide only along Z, which changes the height; the rim handles below
			' slide only along X, which changes a radius.
			ManipCmp.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Translation
			AddHandler ManipCmp.OnDrag, AddressOf OnManipulatorDrag
			'Adding of fixed action
			Dim actionCmp As ClickActionComponent = refPoint.CreateComponent(Of ClickActionComponent)()
			' A right click toggles this handle's fixed state through PointFixation.
			actionCmp.RightClickAction = AddressOf PointFixation
			'Adding of reference
			Me.m_Strectchers.Add(ConeReferencePoint.CenterMin, ManipCmp)
			'Adding of object to compound
			Me.AddChild(refPoint)

			'Cone center max
			refPoint = New Origin2D(True)
			refPoint.Metadatas.Name = "Center Max"
			refPointPosition = New Vect(0, 0, height / 2)
			refPoint.Transform.Position = refPointPosition
			'Adding of manipulator
			ManipCmp = refPoint.CreateComponent(Of ManipulatorComponent)()
			ManipCmp.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Translation
			AddHandler ManipCmp.OnDrag, AddressOf OnManipulatorDrag
			'Adding of fixed action
			actionCmp = refPoint.CreateComponent(Of ClickActionComponent)()
			actionCmp.RightClickAction = AddressOf PointFixation
			'Adding of reference
			Me.m_Strectchers.Add(ConeReferencePoint.CenterMax, ManipCmp)
			'Adding of object to compound
			Me.AddChild(refPoint)

			'Radius
			refPoint = New Origin2D(True)
			refPoint.Metadatas.Name = "Radius"
			' The bottom rim handle starts radiusMin from the bottom centre along X, so its
			' distance to CenterMin equals the bottom radius.
			refPointPosition = New Vect(radiusMin, 0, -height / 2)
			refPoint.Transform.Position = refPointPosition
			'Adding of manipulator
			ManipCmp = refPoint.CreateComponent(Of ManipulatorComponent)()
			ManipCmp.Constraint = ManipulatorComponent.MovementConstraint_e.X_Translation
			AddHandler ManipCmp.OnDrag, AddressOf OnManipulatorDrag
			'Adding of fixed action
			actionCmp = refPoint.CreateComponent(Of ClickActionComponent)()
			actionCmp.RightClickAction = AddressOf PointFixation
			'Adding of reference
			Me.m_Strectchers.Add(ConeReferencePoint.RadiusMin, ManipCmp)
			'Adding of object to compound
			Me.AddChild(refPoint)

			refPoint = New Origin2D(True)
			' Both rim handles share the name "Radius"; the key in m_Strectchers, not the name,
			' tells them apart.
			refPoint.Metadatas.Name = "Radius"
			refPointPosition = New Vect(radiusMax, 0, height / 2)
			refPoint.Transform.Position = refPointPosition
			'Adding of manipulator
			ManipCmp = refPoint.CreateComponent(Of ManipulatorComponent)()
			ManipCmp.Constraint = ManipulatorComponent.MovementConstraint_e.X_Translation
			AddHandler ManipCmp.OnDrag, AddressOf OnManipulatorDrag
			'Adding of fixed action
			actionCmp = refPoint.CreateComponent(Of ClickActionComponent)()
			actionCmp.RightClickAction = AddressOf PointFixation
			'Adding of reference
			Me.m_Strectchers.Add(ConeReferencePoint.RadiusMax, ManipCmp)
			'Adding of object to compound
			Me.AddChild(refPoint)

			' Built from the same height and radii the handles were placed with, so handle
			' distances and cone values agree before any drag.
			Me.m_Cone = New Cone(height, radiusMin, radiusMax, False)
			Me.AddChild(Me.m_Cone)

			If (collidable) Then
				Me.CreateComponent(Of SelectionComponent)()
				Dim box As BoxCollider = Me.CreateCollider(Of BoxCollider)()
				Dim radiusMaxValue As Double = Math.Max(radiusMin, radiusMax)
				' The box extends 25% beyond the larger radius in X and Y, and spans ±0.75·height
				' in Z; for example, height 2 with radii 1 and 3 gives X and Y in ±3.75 and Z in
				' ±1.5.
				box.AABB = New AxisAlignBox(-radiusMaxValue * 1.25, -radiusMaxValue * 1.25, -height * 0.75, radiusMaxValue * 1.25, radiusMaxValue * 1.25, height * 0.75)
			End If

			If (Me.m_ColorFreedom) Then
				Me.UpdateColor()
			End If
		End Sub

#Region " Manipulator management "
		''' <summary>
		''' Recomputes the cone from handle positions on every drag step; values the dragged handle
		''' does not affect are carried over from the cone unchanged.
		''' </summary>
		Private Sub OnManipulatorDrag(ByVal sender As ManipulatorComponent, ByVal e As ManipulatorComponent.ManipulatorEventArgs)
			' Collects the keys whose manipulator is the sender; anything other than exactly one
			' match is ignored.
			Dim affectedReference As List(Of ConeReferencePoint) = (From kp As KeyValuePair(Of ConeReferencePoint, ManipulatorComponent) In Me.m_Strectchers Where kp.Value Is sender Select kp.Key).ToList()

			If (affectedReference.Count = 1) Then
				Dim cone_height As Double = Me.m_Cone.Height
				Dim cone_radiusMin As Double = Me.m_Cone.RadiusMin
				Dim cone_radiusMax As Double = Me.m_Cone.RadiusMax

				Dim other_ref As Vect
				Select Case affectedReference(0)
					Case ConeReferencePoint.CenterMin
						other_ref = Me.m_Strectchers(ConeReferencePoint.CenterMax).Transform.Position
						' Height is the distance between the two centre handles, and the cone is
						' recentred at their midpoint; for example, CenterMin dragged to z = -2
						' with CenterMax at z = 1 gives height 3 and cone z = -0.5.
						cone_height = (sender.Transform.Position - other_ref).Norm
						Me.m_Cone.Transform.Position = (sender.Transform.Position + other_ref) / 2.0
						' ProjectionPointOnPlane is given the bottom rim handle's position, the Z
						' axis and both centre positions, and the bottom rim handle is then
						' assigned other_ref as it stands after that call.
						Intersection.ProjectionPointOnPlane(Me.m_Strectchers(ConeReferencePoint.RadiusMin).Transform.Position, Vect.UnitZ, sender.Transform.Position, other_ref)
						Me.m_Strectchers(ConeReferencePoint.RadiusMin).Transform.Position = other_ref
					Case ConeReferencePoint.CenterMax
						other_ref = Me.m_Strectchers(ConeReferencePoint.CenterMin).Transform.Position
						cone_height = (sender.Transform.Position - other_ref).Norm
						Me.m_Cone.Transform.Position = (sender.Transform.Position + other_ref) / 2.0
						' The same steps for the top end: the top rim handle is processed against
						' the moved top centre.
						Intersection.ProjectionPointOnPlane(Me.m_Strectchers(ConeReferencePoint.RadiusMax).Transform.Position, Vect.UnitZ, sender.Transform.Position, other_ref)
						Me.m_Strectchers(ConeReferencePoint.RadiusMax).Transform.Position = other_ref
					Case ConeReferencePoint.RadiusMin
						other_ref = Me.m_Strectchers(ConeReferencePoint.CenterMin).Transform.Position
						' A radius is the distance from a rim handle to the centre handle on its
						' own end; for example, a rim at (1.5, 0, -1) with its centre at (0, 0,
						' -1) gives a bottom radius of 1.5.
						cone_radiusMin = (sender.Transform.Position - other_ref).Norm
					Case ConeReferencePoint.RadiusMax
						other_ref = Me.m_Strectchers(ConeReferencePoint.CenterMax).Transform.Position
						cone_radiusMax = (sender.Transform.Position - other_ref).Norm
				End Select

				Me.m_Cone.Height = cone_height
				Me.m_Cone.RadiusMin = cone_radiusMin
				Me.m_Cone.RadiusMax = cone_radiusMax

				' All three values are written back before UpdateCone, so the rebuilt geometry
				' uses one consistent set.
				Me.m_Cone.UpdateCone()

				Dim collider As BoxCollider = CType(Me.GetCollider(), BoxCollider)
				Dim radiusMaxValue As Double = Math.Max(cone_radiusMin, cone_radiusMax)
				' Refits the box around the cone's new position using the larger radius in X and Y
				' and half the height each way in Z, without the construction-time padding. The
				' box is refreshed only when GetCollider returns one.
				If collider IsNot Nothing Then collider.AABB = New AxisAlignBox(Me.m_Cone.Transform.Position.x - radiusMaxValue, Me.m_Cone.Transform.Position.y - radiusMaxValue, Me.m_Cone.Transform.Position.z - cone_height * 0.5, Me.m_Cone.Transform.Position.x + radiusMaxValue, Me.m_Cone.Transform.Position.y + radiusMaxValue, Me.m_Cone.Transform.Position.z + cone_height * 0.5)
			End If
		End Sub

		''' <summary>
		''' Toggles the clicked handle's fixed state, then rebuilds the mask and repaints; with a
		''' Nothing sender it skips the toggle but still rebuilds and repaints.
		''' </summary>
		Private Sub PointFixation(ByVal sender As ClickActionComponent, ByVal Tag As String)
			If (sender IsNot Nothing) Then
				' The click component and the manipulator live on the same handle object, so that
				' handle's manipulator identifies the reference point.
				Dim manipSwitch As ManipulatorComponent = sender.SceneObjectRef.GetComponent(Of ManipulatorComponent)()
				Dim affectedReference As List(Of ConeReferencePoint) = (From kp As KeyValuePair(Of ConeReferencePoint, ManipulatorComponent) In Me.m_Strectchers Where kp.Value Is manipSwitch Select kp.Key).ToList()

				If (affectedReference.Count = 1) Then
					If (Me.m_FixedPoints.Contains(affectedReference(0))) Then
						Me.m_FixedPoints.Remove(affectedReference(0))
					Else
						Me.m_FixedPoints.Add(affectedReference(0))
					End If
				End If
			End If

			' The mask is recomputed from scratch rather than patched, so it always matches the
			' list.
			Me.m_FixedPointMask = 0
			For Each refPoint As ConeReferencePoint In Me.m_FixedPoints
				Me.m_FixedPointMask = Me.m_FixedPointMask Or refPoint
			Next

			Me.UpdateColor()
		End Sub

		''' <summary>
		''' Repaints every handle. The 3D material takes a colour from the movement constraint when
		''' ColorFreedom is on and is white otherwise; the 2D material marks fixed handles.
		''' </summary>
		Private Sub UpdateColor()
			For Each manipMember As KeyValuePair(Of ConeReferencePoint, ManipulatorComponent) In Me.m_Strectchers
				Dim renderCmp As Render3D = manipMember.Value.SceneObjectRef.GetComponent(Of Render3D)()
				If Me.m_ColorFreedom Then
					' Handles are created with Z_Translation (blue) or X_Translation (red); the
					' other cases cover the remaining constraint values.
					Select Case manipMember.Value.Constraint
						Case ManipulatorComponent.MovementConstraint_e.View_Translation
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
						Case ManipulatorComponent.MovementConstraint_e.YZ_Translation
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(255, 0, 255, 255),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
						Case ManipulatorComponent.MovementConstraint_e.ZX_Translation
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 0, 255),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
						Case ManipulatorComponent.MovementConstraint_e.Z_Translation
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(255, 0, 0, 255),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
						Case ManipulatorComponent.MovementConstraint_e.XY_Translation
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 0),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
						Case ManipulatorComponent.MovementConstraint_e.Y_Translation
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(255, 0, 255, 0),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
						Case ManipulatorComponent.MovementConstraint_e.X_Translation
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 0, 0),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
						Case ManipulatorComponent.MovementConstraint_e.None
							renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
								.Albedo = Eagle.Color.RGB.FromArgb(&HFF, 0, 0, 0),
								.Ambient = 0.7,
								.Diffuse = 0.4,
								.Specular = 0.9,
								.Shininess = 0.1,
								.Transparency = 0.1,
								.Emission = 0.3,
								.DepthTest = DepthTestMode.Enable
							}
					End Select
				Else
					' All branches share the same lighting settings and differ only in Albedo.
					renderCmp.BaseMaterial = New BaseSpecularMaterial() With {
						.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
						.Ambient = 0.7,
						.Diffuse = 0.4,
						.Specular = 0.9,
						.Shininess = 0.1,
						.Transparency = 0.1,
						.Emission = 0.3,
						.DepthTest = DepthTestMode.Enable
					}
				End If

				' Unfixed handles get the shared default 2D material; fixed ones get a grey, 80%
				' opaque material with a 5.1 line width.
				If (Not Me.m_FixedPoints.Contains(manipMember.Key)) Then
					renderCmp.BaseMaterial2D = ColorsMgr.OriginMaterial2D
				Else
					renderCmp.BaseMaterial2D = New Material2D() With {
						.Red = 0.5,
						.Green = 0.5,
						.Blue = 0.5,
						.Alpha = 0.8,
						.Lighting = LightMode.Disable,
						.LineWidth = 5.1,
						.DepthTest = DepthTestMode.Enable
					}
				End If
			Next
		End Sub

		''' <summary>
		''' Because material is ByRef, the caller's variable is replaced by a new white material
		''' with UpdateColor's settings; the object it previously referenced is left as it was.
		''' </summary>
		Private Sub ChangeColorMaterial(ByRef material As BaseSpecularMaterial)
			material = New BaseSpecularMaterial() With {
				.Albedo = Eagle.Color.RGB.FromArgb(255, 255, 255, 255),
				.Ambient = 0.7,
				.Diffuse = 0.4,
				.Specular = 0.9,
				.Shininess = 0.1,
				.Transparency = 0.1,
				.Emission = 0.3,
				.DepthTest = DepthTestMode.Enable
			}
		End Sub
#End Region

	End Class
End Namespace
