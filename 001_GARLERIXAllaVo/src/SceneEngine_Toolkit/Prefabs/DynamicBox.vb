' Builds an editable box in the scene: a Box mesh surrounded by one drag handle per cube reference
' point, three axis lines whose length events resize the box, and an optional selection component
' with a box collider. Dragging a handle runs OnManipulatorDrag. It picks an anchor from
' FixedPointMode and the user-fixed points, resizes the box along pinned axes or translates it
' along free ones, then re-syncs the collider and every handle position. Right-click, FixPoint and
' UnfixPoint edit the fixed-point list, and PointFixation folds that list into a per-axis bit
' mask. UpdateFreedomDegrees then sets each handle's movement constraint, and UpdateColor, which
' reads those constraints, repaints the handles. Reference points are packed as three 3-bit fields
' (X in bits 0 to 2, Y in bits 3 to 5, Z in bits 6 to 8), and most of the arithmetic ORs and ANDs
' these fields.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components


Namespace SceneEngine_Toolkit.Prefabs


Public Class DynamicBox
    Inherits SceneObject

#Region "Enum Types"
    ''' <summary>
    ''' Chooses the anchor a drag stretches from: the dragged point's Opposite, the Center, or, for
    ''' None, only the user-fixed points through GetNearestFixedPoint.
    ''' </summary>
    Enum FixedPointMode_e
        None
        OppositeAlways
        CenterAlways
    End Enum

    ''' <summary>
    ''' References shows handles according to the References flags; Triad shows only four corner
    ''' handles, as set in UpdateVisibility.
    ''' </summary>
    Enum DynamicBoxConfiguration_e
        References
        Triad
    End Enum

    ''' <summary>
    ''' Flag values meant to be ORed together; UpdateVisibility ANDs each handle's
    ''' CorrespondingCubeElement with them, so a handle is shown when the two share a bit.
    ''' </summary>
    Enum ReferenceCube_e
        Faces = 1
        Corners = 2
        Edges = 4
        Center = 8
    End Enum

    Enum PointMovement_e
        Fixed
        Stretched
        Moved
    End Enum

    ''' <summary>
    ''' Position folds every field of a fixed point into the mask. Reference does that only for
    ''' corners and Center, while faces and edges contribute just their fields that are not 2, so
    ''' they pin fewer axes.
    ''' </summary>
    Enum FixationType_e
        Position
        Reference
    End Enum

#End Region

#Region "ToString"
    Overrides Function ToString() As String
        Return "DynamicBox : {ID:" & ID & "}"
    End Function

#End Region

#Region "Fields"
    ''' <summary>
    ''' The mesh being edited. Its Transform.Position is the box center, and handle positions,
    ''' collider bounds and axis endpoints are all derived from it and its three dimensions.
    ''' </summary>
    Protected m_Box As Box
    ''' <summary>
    ''' Holds one handle per CubeReferencePoint_e value, filled in the constructor, so indexing by
    ''' any defined value succeeds. OnManipulatorDrag and PointFixation find the key again from a
    ''' component by reference equality.
    ''' </summary>
    Protected m_Strectchers As Dictionary(Of CubeReferencePoint_e, ManipulatorComponent)
    ''' <summary>
    ''' Holds exactly three lines: index 0 for X/Length, 1 for Y/Width and 2 for Z/Height. The axis
    ''' properties index it directly.
    ''' </summary>
    Private m_DynamicAxes As List(Of DynamicLine)
    ''' <summary>
    ''' Points pinned by right-click, FixPoint or UnfixPoint; each add is guarded by Contains, so no
    ''' duplicates are stored.
    ''' </summary>
    Private m_FixedPoints As New List(Of CubeReferencePoint_e)
    ''' <summary>
    ''' Per-axis OR of the fixed points' 3-bit fields, rebuilt only by PointFixation. It must be
    ''' rebuilt after any change to m_FixedPoints or m_FixationType, or drags and constraints read a
    ''' stale mask. A field holding more than one of 1, 2 and 4 (such as 5 from 1 Or 4) is later
    ''' treated as 7.
    ''' </summary>
    Private m_FixedPointMask As Integer = 0
    Private m_FixationType As FixationType_e = FixationType_e.Position
    Private m_Configuration As DynamicBoxConfiguration_e = DynamicBoxConfiguration_e.References
    Protected m_References As ReferenceCube_e = ReferenceCube_e.Faces
    Private m_ColorFreedom As Boolean = False
    Private m_FixedPointMode As FixedPointMode_e = FixedPointMode_e.OppositeAlways

#End Region

#Region "Properties"
    Public Property FixedPointMode() As FixedPointMode_e
        Get
            Return m_FixedPointMode
        End Get
        Set(ByVal Value As FixedPointMode_e)
            ' Constraints are recomputed before colors because UpdateColor picks materials from
            ' each handle's Constraint.
            If Value <> m_FixedPointMode Then
                m_FixedPointMode = Value
                UpdateFreedomDegrees()
                UpdateColor()
            End If
        End Set
    End Property

    Public Property FixationType() As FixationType_e
        Get
            Return m_FixationType
        End Get
        Set(ByVal Value As FixationType_e)
            If Value <> m_FixationType Then
                m_FixationType = Value
                ' The mask encoding depends on the fixation type, so the mask is rebuilt from the
                ' unchanged fixed-point list; passing Nothing as the sender skips the toggle step.
                PointFixation(Nothing, Nothing)
                UpdateFreedomDegrees()
                UpdateColor()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer and stored into the enum field by implicit conversion. A value outside
    ''' DynamicBoxConfiguration_e matches no case in UpdateVisibility and leaves handle visibility
    ''' as it was.
    ''' </summary>
    Public Property Configuration() As Integer
        Get
            Return m_Configuration
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_Configuration Then
                m_Configuration = Value
                UpdateVisibility()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes any OR of ReferenceCube_e values, for example Faces Or Corners = 3; any change
    ''' reapplies visibility to all handles.
    ''' </summary>
    Public Property References() As Integer
        Get
            Return m_References
        End Get
        Set(ByVal Value As Integer)
            If Value <> m_References Then
                m_References = Value
                UpdateVisibility()
            End If
        End Set
    End Property

    Public Property ColorFreedom() As Boolean
        Get
            Return m_ColorFreedom
        End Get
        Set(ByVal Value As Boolean)
            If Value <> m_ColorFreedom Then
                m_ColorFreedom = Value
                UpdateColor()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Index 0 of m_DynamicAxes. When switched on, the line is re-laid through the current box
    ''' center, spanning half the Length either side, so an earlier resize or move is reflected;
    ''' switching off leaves the endpoints as they were.
    ''' </summary>
    Public Property XAxisDynamic() As Boolean
        Get
            Return m_DynamicAxes(0).Active
        End Get
        Set(ByVal Value As Boolean)
            If m_DynamicAxes(0).Active <> Value Then
                m_DynamicAxes(0).Active = Value
                ' Example: with center (1, 0, 0) and Length 4, the line runs from (-1, 0, 0) to
                ' (3, 0, 0).
                If Value Then
                    m_DynamicAxes(0).StartPoint = (m_Box.Transform.Position + (New Vect(-m_Box.Length, 0.0, 0.0) * 0.5))
                    m_DynamicAxes(0).EndPoint = (m_Box.Transform.Position + (New Vect(m_Box.Length, 0.0, 0.0) * 0.5))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same as XAxisDynamic, for index 1 and using Width along Y.
    ''' </summary>
    Public Property YAxisDynamic() As Boolean
        Get
            Return m_DynamicAxes(1).Active
        End Get
        Set(ByVal Value As Boolean)
            If m_DynamicAxes(1).Active <> Value Then
                m_DynamicAxes(1).Active = Value
                If Value Then
                    m_DynamicAxes(1).StartPoint = (m_Box.Transform.Position + (New Vect(0.0, -m_Box.Width, 0.0) * 0.5))
                    m_DynamicAxes(1).EndPoint = (m_Box.Transform.Position + (New Vect(0.0, m_Box.Width, 0.0) * 0.5))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same as XAxisDynamic, for index 2 and using Height along Z.
    ''' </summary>
    Public Property ZAxisDynamic() As Boolean
        Get
            Return m_DynamicAxes(2).Active
        End Get
        Set(ByVal Value As Boolean)
            If m_DynamicAxes(2).Active <> Value Then
                m_DynamicAxes(2).Active = Value
                If Value Then
                    m_DynamicAxes(2).StartPoint = (m_Box.Transform.Position + (New Vect(0.0, 0.0, -m_Box.Height) * 0.5))
                    m_DynamicAxes(2).EndPoint = (m_Box.Transform.Position + (New Vect(0.0, 0.0, m_Box.Height) * 0.5))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Forwarded straight to the box mesh; there is no getter.
    ''' </summary>
    Public WriteOnly Property BaseMaterial() As Material
        Set(ByVal Value As Material)
            m_Box.BaseMaterial = Value
        End Set
    End Property

    Public WriteOnly Property BaseMaterial2D() As Material2D
        Set(ByVal Value As Material2D)
            m_Box.BaseMaterial2D = Value
        End Set
    End Property

    ''' <summary>
    ''' True does not show every handle but reapplies the Configuration and References rules; False
    ''' hides all handles.
    ''' </summary>
    Public WriteOnly Property Dynamic() As Boolean
        Set(ByVal Value As Boolean)
            If Value = True Then
                UpdateVisibility()
            Else
                For Each stretcher In m_Strectchers.Values
                    stretcher.SceneObjectRef.Active = Value
                Next

            End If
        End Set
    End Property

    Public ReadOnly Property Height() As Double
        Get
            Return m_Box.Height
        End Get
    End Property

    Public ReadOnly Property Width() As Double
        Get
            Return m_Box.Width
        End Get

    End Property

    Public ReadOnly Property Length() As Double
        Get
            Return m_Box.Length
        End Get

    End Property

    ''' <summary>
    ''' Only translates the box: dimensions and fixed points are untouched, and the axis lines are
    ''' not moved.
    ''' </summary>
    Public Property Center() As Vect
        Get
            Return m_Box.Transform.Position
        End Get
        Set(ByVal Value As Vect)
            m_Box.Transform.Position = Value
            ' Collider bounds, if any, are the box extents scaled by 1.25 and shifted to the new center.
            ' The handles are then moved by the same center.
            If Me.GetCollider() IsNot Nothing Then DirectCast(Me.GetCollider(), BoxCollider).AABB = New AxisAlignBox(m_Box.XMin * 1.25 + m_Box.Transform.Position.x, _
             m_Box.YMin * 1.25 + m_Box.Transform.Position.y, m_Box.ZMin * 1.25 + m_Box.Transform.Position.z, _
             m_Box.XMax * 1.25 + m_Box.Transform.Position.x, m_Box.YMax _
             * 1.25 + m_Box.Transform.Position.y, m_Box.ZMax * 1.25 + m_Box.Transform.Position.z)

            For Each reference In m_Strectchers
                reference.Value.SceneObjectRef.Transform.Position = m_Box.Transform.Position + GetReferencePoint(reference.Key)
            Next

        End Set
    End Property

#End Region

#Region "Construction/Destruction"
    ''' <summary>
    ''' Length maps to X, width to Y and height to Z. Handles and axes are created before
    ''' UpdateVisibility and UpdateFreedomDegrees run, because both iterate m_Strectchers.
    ''' </summary>
    Public Sub New(ByVal length As Double, ByVal width As Double, ByVal height As Double, Optional ByVal collidable As Boolean = False)
        Me.CreateComponent(Of Render3D)()

        Me.CreateComponent(Of ViewDepthTestComponent)()

        m_Box = New Box(length, width, height, False)

        'Create manipulators
        m_Strectchers = New Dictionary(Of CubeReferencePoint_e, ManipulatorComponent)()
        ' One handle per defined enum value; their positions are offsets from a box center taken
        ' here as the local origin.
        For Each reference As CubeReferencePoint_e In [Enum].GetValues(GetType(CubeReferencePoint_e))
            Dim manipulator = CreateManipulator(reference)
            Me.AddChild(manipulator)

            ' The dictionary keeps the ManipulatorComponent, not the handle object; SceneObjectRef
            ' leads back to the object.
            m_Strectchers.Add(reference, manipulator.GetComponent(Of ManipulatorComponent)())
        Next

        ' Axis lines are created inactive and centered on the local origin, in X, Y, Z order,
        ' which the index-based axis properties rely on.
        m_DynamicAxes = New List(Of DynamicLine)
        Dim axis As DynamicLine = New DynamicLine(New Vect(-length, 0.0, 0.0) * 0.5, New Vect(length, 0.0, 0.0) * 0.5, True)
        axis.Active = False
        axis.Material = New Material2D() With {.RedInt = 255, .GreenInt = 0, .BlueInt = 0, .Alpha = 1.0, .Lighting = LightMode.Default, .LineWidth = 2.1, .DepthTest = DepthTestMode.Default}
        ' A length change on this line resizes the box Length through OnLengthChange; the next two
        ' lines feed Width and Height the same way.
        AddHandler axis.OnLengthChange, AddressOf OnLengthChange
        m_DynamicAxes.Add(axis)
        Me.AddChild(axis)

        axis = New DynamicLine(New Vect(0.0, -width, 0.0) * 0.5, New Vect(0.0, width, 0.0) * 0.5, True)
        axis.Active = False
        axis.Material = New Material2D() With {.RedInt = 0, .GreenInt = 255, .BlueInt = 0, .Alpha = 1.0, .Lighting = LightMode.Default, .LineWidth = 2.1, .DepthTest = DepthTestMode.Default}
        AddHandler axis.OnLengthChange, AddressOf OnWidthChange
        m_DynamicAxes.Add(axis)
        Me.AddChild(axis)

        axis = New DynamicLine(New Vect(0.0, 0.0, -height) * 0.5, New Vect(0.0, 0.0, height) * 0.5, True)
        axis.Active = False
        axis.Material = New Material2D() With {.RedInt = 0, .GreenInt = 0, .BlueInt = 255, .Alpha = 1.0, .Lighting = LightMode.Default, .LineWidth = 2.1, .DepthTest = DepthTestMode.Default}
        AddHandler axis.OnLengthChange, AddressOf OnHeightChange
        m_DynamicAxes.Add(axis)
        Me.AddChild(axis)

        Me.AddChild(m_Box)

        If collidable = True Then
            'Create component to select the entity
            Me.CreateComponent(Of SelectionComponent)()

            'Create a 3D Collider and intialize AABB with arbitrary values
            Dim boxColl = Me.CreateCollider(Of BoxCollider)()
            ' Initial bounds extend 0.75 of each dimension either side of the local origin. The
            ' first center change, drag or width/height event replaces them with the extents
            ' scaled by 1.25 around the center.
            boxColl.AABB = New AxisAlignBox(-length * 0.75, -width * 0.75, -height * 0.75, length * 0.75, width * 0.75, height * 0.75)
        End If

        UpdateVisibility()

        UpdateFreedomDegrees()

        If m_ColorFreedom = True Then
            UpdateColor()
        End If
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each handle is named after its enum value. Drag events go to OnManipulatorDrag, and a
    ''' right-click goes to PointFixation, which toggles that point's fixation.
    ''' </summary>
    Private Function CreateManipulator(ByVal reference As CubeReferencePoint_e) As SceneObject
        Dim manipulator = New Origin2D(True)
        manipulator.Metadatas.Name = reference.ToString()
        manipulator.Transform.Position = GetReferencePoint(reference)

        Dim manipComp As ManipulatorComponent = manipulator.CreateComponent(Of ManipulatorComponent)()
        AddHandler manipComp.OnDrag, AddressOf OnManipulatorDrag

        Dim click As ClickActionComponent = manipulator.CreateComponent(Of ClickActionComponent)()
        click.RightClickAction = AddressOf PointFixation

        manipulator.CreateComponent(Of ViewScaledComponent)()

        Return manipulator
    End Function

    ''' <summary>
    ''' Resizes or moves the box from a handle drag. It finds the dragged reference point, picks an
    ''' anchor (fixed) from FixedPointMode, and works out per axis whether anything is pinned
    ''' (oppositeX/Y/Z). It then resizes pinned axes from the anchor-to-handle distance, places the
    ''' new center, and re-syncs the collider and handles.
    ''' </summary>
    Private Sub OnManipulatorDrag(ByVal sender As ManipulatorComponent, ByVal e As ManipulatorComponent.ManipulatorEventArgs)
        Dim selStretcher = From kp In m_Strectchers _
         Where kp.Value Is sender

        Dim reference = (From sr In selStretcher Select sr.Key).ToList()

        ' A sender that is not in the dictionary, or that matches more than once, is ignored.
        If reference.Count = 1 Then
            Dim fixed As CubeReferencePoint_e

            Select Case FixedPointMode
                Case FixedPointMode_e.OppositeAlways
                    fixed = reference(0).Opposite()
                Case FixedPointMode_e.CenterAlways
                    fixed = CubeReferencePoint_e.Center
                ' With no fixed points GetNearestFixedPoint returns 0, so in Position mode every
                ' opposite field below is 0 and the drag only translates the box.
                Case FixedPointMode_e.None
                    fixed = GetNearestFixedPoint(reference(0))
            End Select

            Dim oppositeX As Integer = 0
            Dim oppositeY As Integer = 0
            Dim oppositeZ As Integer = 0
            Select Case m_FixationType
                Case FixationType_e.Position

                    ' Per axis, this is the 3-bit field of the mask with the anchor added. For
                    ' example, an anchor X field of 1 with a mask X field of 4 gives 5, which is
                    ' turned into 7 below.
                    oppositeX = 7 And (m_FixedPointMask Or fixed)
                    oppositeY = 7 And (m_FixedPointMask Or fixed) >> 3
                    oppositeZ = 7 And (m_FixedPointMask Or fixed) >> 6

                Case FixationType_e.Reference
                    Dim elementType = fixed.CorrespondingCubeElement()
                    Select Case elementType
                        Case CubeElement_e.Corner, CubeElement_e.Center

                            oppositeX = 7 And (m_FixedPointMask Or fixed)
                            oppositeY = 7 And (m_FixedPointMask Or fixed) >> 3
                            oppositeZ = 7 And (m_FixedPointMask Or fixed) >> 6

                        Case CubeElement_e.Face, CubeElement_e.Edge
                            oppositeX = fixed.X()
                            oppositeY = fixed.Y()
                            oppositeZ = fixed.Z()

                            ' Only fields other than 2 are kept, so a face or edge anchor pins
                            ' fewer axes. A point with X and Y fields of 2 and a Z field of 4
                            ' yields tmp = 4 << 6 = 256, pinning only Z.
                            Dim tmp As Integer = 0
                            If oppositeX <> 2 Then tmp = tmp + oppositeX
                            If oppositeY <> 2 Then tmp = tmp + (oppositeY << 3)
                            If oppositeZ <> 2 Then tmp = tmp + (oppositeZ << 6)

                            oppositeX = 7 And (m_FixedPointMask Or tmp)
                            oppositeY = 7 And (m_FixedPointMask Or tmp) >> 3
                            oppositeZ = 7 And (m_FixedPointMask Or tmp) >> 6

                            ' Here only the anchor used for the origin and layer distances is
                            ' rebuilt from the dragged point's Opposite; the opposite flags
                            ' computed above are not recomputed.
                            If FixedPointMode = FixedPointMode_e.OppositeAlways Then
                                If m_FixedPoints.Count > 0 Then
                                    Dim nearestFix As CubeReferencePoint_e = GetNearestFixedPoint(reference(0))
                                    fixed = reference(0).Opposite
                                    ' On each axis where the opposite's field is zero by IsZero
                                    ' while the nearest fixed point's is not, 2 is subtracted from
                                    ' that field and the nearest point's field is added in its
                                    ' place, shifted by 3 or 6 bits for Y and Z.
                                    If fixed.X.IsZero() AndAlso (Not nearestFix.X.IsZero()) Then
                                        fixed = fixed - 2 + nearestFix.X
                                    End If

                                    If fixed.Y.IsZero() AndAlso (Not nearestFix.Y.IsZero()) Then
                                        fixed = fixed - (2 << 3) + (nearestFix.Y << 3)
                                    End If

                                    If fixed.Z.IsZero() AndAlso (Not nearestFix.Z.IsZero()) Then
                                        fixed = fixed - (2 << 6) + (nearestFix.Z << 6)
                                    End If
                                End If

                            End If
                    End Select
            End Select

            ' A field holding more than one bit, such as 3, 5, 6 or 7, means the axis is pinned
            ' from several positions and is collapsed to 7. A field of 0 means no pin, so that
            ' axis translates instead of resizing.
            If oppositeX <> 0 AndAlso oppositeX <> 1 AndAlso oppositeX <> 2 AndAlso oppositeX <> 4 Then oppositeX = 7
            If oppositeY <> 0 AndAlso oppositeY <> 1 AndAlso oppositeY <> 2 AndAlso oppositeY <> 4 Then oppositeY = 7
            If oppositeZ <> 0 AndAlso oppositeZ <> 1 AndAlso oppositeZ <> 2 AndAlso oppositeZ <> 4 Then oppositeZ = 7

            ' World position of the anchor: the box center plus the anchor's offset.
            Dim origin As Vect = m_Box.Transform.Position + GetReferencePoint(fixed)


            Dim relativePosition As Vect = sender.Transform.Position - origin

            ' GetLayerDistance scales each axis of the handle-to-anchor offset: 0 when they share
            ' a layer, 1 across, and 2 when either sits at bit 2. A handle 1.5 from a bit-2 anchor
            ' on X gives a new Length of 3.
            Dim layerDistance As Vect = relativePosition.HadamardProduct(GetLayerDistance(reference(0), fixed, False))


            ' A dimension is written only when that axis is pinned and the scaled distance exceeds
            ' EPSILON, so dragging onto the anchor's layer never collapses the box to zero.
            If System.Math.Abs(layerDistance(0)) > GARLERIX.Eagle.Math.EPSILON AndAlso oppositeX <> 0 Then
                m_Box.Length = System.Math.Abs(layerDistance(0))
            End If

            If System.Math.Abs(layerDistance(1)) > GARLERIX.Eagle.Math.EPSILON AndAlso oppositeY <> 0 Then
                m_Box.Width = System.Math.Abs(layerDistance(1))
            End If

            If System.Math.Abs(layerDistance(2)) > GARLERIX.Eagle.Math.EPSILON AndAlso oppositeZ <> 0 Then
                m_Box.Height = System.Math.Abs(layerDistance(2))
            End If

            ' The mesh is rebuilt once, after all three dimensions are set.
            m_Box.UpdateMesh()

            ' Center is 2 + (2 << 3) + (2 << 6), a field of 2 on every axis. For each axis, uf is 1
            ' when the anchor's field has the 2 bit (layer distance 0) and 0 otherwise (layer
            ' distance 2).
            Dim uf As Vect = CType(1.0, Vect) - GetLayerDistance(CubeReferencePoint_e.Center, fixed, False) / 2.0
            ' Unpinned axes take the drag position minus the handle's offset, so the box follows
            ' the handle. Axes where uf is 1, or where nothing was stretched, keep the current
            ' center; otherwise the center moves to the midpoint between anchor and handle.
            ' Example: anchor X at 0, handle X at 4 and factor 1 give Length 4 and center X 2.
            Dim offset As New Vect
            offset.x = CDbl(IIf(oppositeX = 0, (e.Position - GetReferencePoint(reference(0))).x, IIf((CLng(uf.x) Or System.Math.Abs(layerDistance.x) < GARLERIX.Eagle.Math.EPSILON) <> 0, m_Box.Transform.Position.x, origin.x + layerDistance.x / 2.0)))
            offset.y = CDbl(IIf(oppositeY = 0, (e.Position - GetReferencePoint(reference(0))).y, IIf((CLng(uf.y) Or System.Math.Abs(layerDistance.y) < GARLERIX.Eagle.Math.EPSILON) <> 0, m_Box.Transform.Position.y, origin.y + layerDistance.y / 2.0)))
            offset.z = CDbl(IIf(oppositeZ = 0, (e.Position - GetReferencePoint(reference(0))).z, IIf((CLng(uf.z) Or System.Math.Abs(layerDistance.z) < GARLERIX.Eagle.Math.EPSILON) <> 0, m_Box.Transform.Position.z, origin.z + layerDistance.z / 2.0)))

            ' This must be set before the collider and handles are recomputed, because both read
            ' the new center.
            m_Box.Transform.Position = offset


            ' Uses the same 1.25-scaled bounds as the Center setter.
            If Me.GetCollider() IsNot Nothing Then DirectCast(Me.GetCollider(), BoxCollider).AABB = New AxisAlignBox(m_Box.XMin * 1.25 + m_Box.Transform.Position.x, m_Box.YMin * 1.25 + m_Box.Transform.Position.y, m_Box.ZMin * 1.25 + m_Box.Transform.Position.z, m_Box.XMax * 1.25 + m_Box.Transform.Position.x, m_Box.YMax * 1.25 + m_Box.Transform.Position.y, m_Box.ZMax * 1.25 + m_Box.Transform.Position.z)

            ' Every handle, including the dragged one, is snapped to its exact reference point on
            ' the resized box.
            For Each stretcher In m_Strectchers
                stretcher.Value.SceneObjectRef.Transform.Position = m_Box.Transform.Position + GetReferencePoint(stretcher.Key)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pins a point and rebuilds the mask, constraints and colors; a point that is already fixed is
    ''' ignored.
    ''' </summary>
    Public Sub FixPoint(ByVal reference As CubeReferencePoint_e)
        If Not m_FixedPoints.Contains(reference) Then
            m_FixedPoints.Add(reference)
            PointFixation(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Unpins a point and rebuilds the same state; a point that is not fixed is ignored.
    ''' </summary>
    Public Sub UnfixPoint(ByVal reference As CubeReferencePoint_e)
        If m_FixedPoints.Contains(reference) Then
            m_FixedPoints.Remove(reference)
            PointFixation(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Shows a handle directly; the next UpdateVisibility call (from Configuration, References or
    ''' Dynamic = True) overrides it. A value missing from the dictionary throws
    ''' KeyNotFoundException.
    ''' </summary>
    Public Sub ActiveRef(ByVal reference As CubeReferencePoint_e)
        m_Strectchers(reference).SceneObjectRef.Active = True
    End Sub

    Public Sub UnactiveRef(ByVal reference As CubeReferencePoint_e)
        m_Strectchers(reference).SceneObjectRef.Active = False
    End Sub

    ''' <summary>
    ''' Handles both the right-click and the mask rebuild. With a sender, it toggles that handle's
    ''' point in m_FixedPoints. With or without a sender, it rebuilds m_FixedPointMask for the
    ''' current fixation type and refreshes constraints and colors.
    ''' </summary>
    Private Sub PointFixation(ByVal sender As ClickActionComponent, ByVal Tag As String)
        If sender IsNot Nothing Then
            Dim senderManipulator = sender.SceneObjectRef.GetComponent(Of ManipulatorComponent)()
            Dim selSender = From kp In m_Strectchers _
                Where kp.Value Is senderManipulator

            Dim realSelSender = (From s In selSender Select s.Key).ToList()

            ' An unknown or ambiguous sender changes nothing, not even the mask.
            If realSelSender.Count <> 1 Then Return

            If m_FixedPoints.Contains(realSelSender(0)) Then
                m_FixedPoints.Remove(realSelSender(0))
            Else
                m_FixedPoints.Add(realSelSender(0))
            End If
        End If

        ' The mask is rebuilt from scratch, so unfixing a point clears its bits. Example in
        ' Position mode: fixed points with X fields of 1 and 4 give a mask X field of 5.
        m_FixedPointMask = 0
        Select Case m_FixationType
            Case FixationType_e.Position
                For Each reference In m_FixedPoints
                    m_FixedPointMask = (m_FixedPointMask Or reference)
                Next
            Case FixationType_e.Reference
                For Each reference In m_FixedPoints
                    Dim elementType = reference.CorrespondingCubeElement()
                    Select Case elementType
                        Case CubeElement_e.Corner, CubeElement_e.Center
                            m_FixedPointMask = (m_FixedPointMask Or reference)
                        Case CubeElement_e.Face, CubeElement_e.Edge
                            Dim x As Integer = reference.X()
                            Dim y As Integer = reference.Y()
                            Dim z As Integer = reference.Z()

                            Dim tmp As Integer = 0
                            If x <> 2 Then tmp = tmp + x
                            If y <> 2 Then tmp = tmp + (y << 3)
                            If z <> 2 Then tmp = tmp + (z << 6)

                            m_FixedPointMask = m_FixedPointMask Or tmp
                    End Select
                Next
        End Select

        UpdateFreedomDegrees()
        UpdateColor()
    End Sub

    ''' <summary>
    ''' Per-axis factor between two packed reference points. An axis scores 0 when both fields share
    ''' a bit; otherwise it scores 2 (0.5 when inverse) if either field has bit 2, and 1 if not.
    ''' Example: X fields 1 and 4 give 1, fields 2 and 4 give 2, and fields 4 and 4 give 0.
    ''' </summary>
    Private Function GetLayerDistance(ByVal reference1 As Integer, ByVal reference2 As Integer, Optional ByVal inverse As Boolean = False) As Vect
        Dim x As Double
        If (7 And reference1 And reference2) > 0 Then
            x = 0.0
        ElseIf (2 And (reference1 Or reference2)) > 0 Then
            x = CDbl(IIf(inverse = True, 0.5, 2))
        Else
            x = 1.0
        End If

        Dim y As Double
        ' Shift binds tighter than And in Visual Basic, so this compares the Y fields of the two
        ' points.
        If (7 And reference1 >> 3 And reference2 >> 3) > 0 Then
            y = 0.0
        ElseIf (2 And (reference1 >> 3 Or reference2 >> 3)) > 0 Then
            y = CDbl(IIf(inverse = True, 0.5, 2))
        Else
            y = 1.0
        End If

        Dim z As Double
        If (7 And reference1 >> 6 And reference2 >> 6) > 0 Then
            z = 0.0
        ElseIf (2 And (reference1 >> 6 Or reference2 >> 6)) > 0 Then
            z = CDbl(IIf(inverse = True, 0.5, 2))
        Else
            z = 1.0
        End If

        Return New Vect(x, y, z)
    End Function

    ''' <summary>
    ''' Anchor for FixedPointMode None: 0 when nothing is fixed, and the single point itself when
    ''' one is fixed. Otherwise it uses the mask fields, replacing any field that holds several bits
    ''' with the dragged point's own field. Example: fixed X fields of 1 and 4 give 5, so the
    ''' dragged point's X field is used.
    ''' </summary>
    Private Function GetNearestFixedPoint(ByVal reference As Integer) As Integer
        If m_FixedPoints.Count = 0 Then Return 0

        If m_FixedPoints.Count = 1 Then Return m_FixedPoints(0)

        Dim x As Integer = 7 And m_FixedPointMask
        Dim y As Integer = 7 And m_FixedPointMask >> 3
        Dim z As Integer = 7 And m_FixedPointMask >> 6


        If x <> 0 AndAlso x <> 1 AndAlso x <> 2 AndAlso x <> 4 Then x = 7 And reference
        If y <> 0 AndAlso y <> 1 AndAlso y <> 2 AndAlso y <> 4 Then y = 7 And reference >> 3
        If z <> 0 AndAlso z <> 1 AndAlso z <> 2 AndAlso z <> 4 Then z = 7 And reference >> 6

        Return x + (y << 3) + (z << 6)
    End Function

    ''' <summary>
    ''' Sets each handle's Constraint. Per handle, the anchor for the mode is combined with the mask
    ''' as in OnManipulatorDrag, and an axis is locked when that field shares a bit with the
    ''' handle's own field. A locked X adds 1, Y adds 2 and Z adds 4, and the sum picks which
    ''' translation is left free.
    ''' </summary>
    Private Sub UpdateFreedomDegrees()
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim z As Integer = 0
        Dim fixed As CubeReferencePoint_e = 0

        For Each stretcher In m_Strectchers
            Select Case FixedPointMode
                Case FixedPointMode_e.OppositeAlways
                    fixed = stretcher.Key.Opposite()
                Case FixedPointMode_e.CenterAlways
                    fixed = CubeReferencePoint_e.Center
                Case FixedPointMode_e.None
                    ' In None mode only the user-fixed mask counts; the nearest-point choice made
                    ' during a drag is not reproduced here.
                    fixed = 0
            End Select

            Select Case m_FixationType
                Case FixationType_e.Position

                    x = 7 And (m_FixedPointMask Or fixed)
                    y = 7 And (m_FixedPointMask Or fixed) >> 3
                    z = 7 And (m_FixedPointMask Or fixed) >> 6

                Case FixationType_e.Reference
                    Dim elementType = fixed.CorrespondingCubeElement()
                    Select Case elementType
                        Case CubeElement_e.Corner, CubeElement_e.Center
                            x = 7 And (m_FixedPointMask Or fixed)
                            y = 7 And (m_FixedPointMask Or fixed) >> 3
                            z = 7 And (m_FixedPointMask Or fixed) >> 6
                        Case CubeElement_e.Face, CubeElement_e.Edge
                            x = fixed.X
                            y = fixed.Y
                            z = fixed.Z

                            Dim tmp As Integer = 0
                            If x <> 2 Then tmp = tmp + x
                            If y <> 2 Then tmp = tmp + (y << 3)
                            If z <> 2 Then tmp = tmp + (z << 6)

                            x = 7 And (m_FixedPointMask Or tmp)
                            y = 7 And (m_FixedPointMask Or tmp) >> 3
                            z = 7 And (m_FixedPointMask Or tmp) >> 6
                    End Select
            End Select

            If x <> 0 AndAlso x <> 1 AndAlso x <> 2 AndAlso x <> 4 Then x = 7
            If y <> 0 AndAlso y <> 1 AndAlso y <> 2 AndAlso y <> 4 Then y = 7
            If z <> 0 AndAlso z <> 1 AndAlso z <> 2 AndAlso z <> 4 Then z = 7

            ' Example: a combined X field of 7 locks X for any handle, while a combined field of 1
            ' locks X only for handles whose X field has bit 1.
            x = 7 And (x And stretcher.Key.X)
            y = 7 And (y And stretcher.Key.Y)
            z = 7 And (z And stretcher.Key.Z)

            Dim count As Integer = 0
            If x <> 0 Then count = count + 1
            If y <> 0 Then count = count + 2
            If z <> 0 Then count = count + 4

            ' A count of 1 (X locked) leaves YZ translation, 3 (X and Y) leaves Z, and 7 locks all
            ' three axes; 0 lets the handle move in the view plane.
            Select Case count
                Case 0
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.View_Translation
                Case 1
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.YZ_Translation
                Case 2
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.ZX_Translation
                Case 3
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.Z_Translation
                Case 4
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.XY_Translation
                Case 5
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.Y_Translation
                Case 6
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.X_Translation
                Case 7
                    stretcher.Value.Constraint = ManipulatorComponent.MovementConstraint_e.None
            End Select


        Next

    End Sub

    ''' <summary>
    ''' Applies the Configuration rules to every handle, overriding ActiveRef, UnactiveRef and
    ''' Dynamic = False.
    ''' </summary>
    Private Sub UpdateVisibility()
        Select Case m_Configuration
            Case DynamicBoxConfiguration_e.References
                For Each stretcher In m_Strectchers
                    stretcher.Value.SceneObjectRef.Active = (stretcher.Key.CorrespondingCubeElement() And m_References) > 0
                Next
            Case DynamicBoxConfiguration_e.Triad
                For Each stretcher In m_Strectchers
                    stretcher.Value.SceneObjectRef.Active = False
                Next

                ' The triad keeps this corner plus the three corners that differ from it on
                ' exactly one axis each, going by their names.
                m_Strectchers(CubeReferencePoint_e.Corner_XMinYMinZMin).SceneObjectRef.Active = True

                m_Strectchers(CubeReferencePoint_e.Corner_XMinYMinZMax).SceneObjectRef.Active = True
                m_Strectchers(CubeReferencePoint_e.Corner_XMinYMaxZMin).SceneObjectRef.Active = True
                m_Strectchers(CubeReferencePoint_e.Corner_XMaxYMinZMin).SceneObjectRef.Active = True
        End Select
    End Sub

    ''' <summary>
    ''' Repaints every handle. With ColorFreedom, each Constraint gets its own albedo; otherwise all
    ''' handles share one. Fixed points get a grey, thicker 2D material and the rest get
    ''' ColorsMgr.OriginMaterial2D. Because it reads Constraint, call it after UpdateFreedomDegrees.
    ''' </summary>
    Private Sub UpdateColor()
        For Each element In m_Strectchers
            Dim render As Render3D = element.Value.SceneObjectRef.GetComponent(Of Render3D)()

            If m_ColorFreedom = True Then
                Select Case element.Value.Constraint
                    Case ManipulatorComponent.MovementConstraint_e.View_Translation
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &HFF, &HFF, &HFF), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                    Case ManipulatorComponent.MovementConstraint_e.YZ_Translation
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &H0, &HFF, &HFF), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                    Case ManipulatorComponent.MovementConstraint_e.ZX_Translation
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &HFF, &H0, &HFF), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                    Case ManipulatorComponent.MovementConstraint_e.Z_Translation
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &H0, &H0, &HFF), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                    Case ManipulatorComponent.MovementConstraint_e.XY_Translation
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &HFF, &HFF, &H0), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                    Case ManipulatorComponent.MovementConstraint_e.Y_Translation
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &H0, &HFF, &H0), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                    Case ManipulatorComponent.MovementConstraint_e.X_Translation
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &HFF, &H0, &H0), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                    Case ManipulatorComponent.MovementConstraint_e.None
                        render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &H0, &H0, &H0), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
                End Select
            Else
                render.BaseMaterial = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &HFF, &HFF, &HFF), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
            End If

            If m_FixedPoints.Contains(element.Key) = False Then
                render.BaseMaterial2D = ColorsMgr.OriginMaterial2D
            Else
                render.BaseMaterial2D = New Material2D() With {.Red = 0.5, .Green = 0.5, .Blue = 0.5, .Alpha = 0.8, .Lighting = LightMode.Default, .LineWidth = 5.1, .DepthTest = DepthTestMode.Default}
            End If
        Next
    End Sub

    ''' <summary>
    ''' Because the parameter is ByRef, the caller's variable is replaced by a new material; the
    ''' object it previously referenced is not modified.
    ''' </summary>
    Private Sub ChangeColorMaterial(ByRef material As BaseSpecularMaterial)
        material = New BaseSpecularMaterial() With {.Albedo = Color.RGB.FromArgb(&HFF, &HFF, &HFF, &HFF), .Ambient = 0.7, .Diffuse = 0.4, .Specular = 0.9, .Shininess = 0.1, .Transparency = 0.1, .Emission = 0.3, .DepthTest = DepthTestMode.Default}
    End Sub

    ''' <summary>
    ''' Handler for the X axis line: the line's reported length becomes the box Length. The collider
    ''' then covers the union of the box and line extents, scaled by 1.25 and placed around the box
    ''' center.
    ''' </summary>
    Private Sub OnLengthChange(ByVal sender As DynamicLine, ByVal e As DynamicLine.DynamicLineEventArgs)
        m_Box.Length = e.Length
        m_Box.UpdateMesh()

        ' Both casts are implicit. When this DynamicBox has a collider, the line's collider is
        ' read as a BoxCollider for its AABB.
        Dim coll As BoxCollider = Me.GetCollider()
        Dim lineColl As BoxCollider = sender.GetCollider()
        If coll IsNot Nothing Then coll.AABB = New AxisAlignBox(System.Math.Min(Me.m_Box.XMin, lineColl.AABB.Xmin) * 1.25 + Me.m_Box.Transform.Position.x,
                                     System.Math.Min(Me.m_Box.YMin, lineColl.AABB.Ymin) * 1.25 + Me.m_Box.Transform.Position.y,
                                     System.Math.Min(Me.m_Box.ZMin, lineColl.AABB.Zmin) * 1.25 + Me.m_Box.Transform.Position.z,
                                     System.Math.Max(Me.m_Box.XMax, lineColl.AABB.Xmax) * 1.25 + Me.m_Box.Transform.Position.x,
                                     System.Math.Max(Me.m_Box.YMax, lineColl.AABB.Ymax) * 1.25 + Me.m_Box.Transform.Position.y,
                                     System.Math.Max(Me.m_Box.ZMax, lineColl.AABB.Zmax) * 1.25 + Me.m_Box.Transform.Position.z)


        ' Handles follow the new dimensions around the unchanged center.
        For Each reference In m_Strectchers
            reference.Value.SceneObjectRef.Transform.Position = m_Box.Transform.Position + GetReferencePoint(reference.Key)
        Next
    End Sub

    ''' <summary>
    ''' Same as OnLengthChange but for Width, and the collider covers only the box.
    ''' </summary>
    Private Sub OnWidthChange(ByVal sender As DynamicLine, ByVal e As DynamicLine.DynamicLineEventArgs)
        m_Box.Width = e.Length
        m_Box.UpdateMesh()
        If Me.GetCollider() IsNot Nothing Then DirectCast(Me.GetCollider(), BoxCollider).AABB = New AxisAlignBox(m_Box.XMin * 1.25 + m_Box.Transform.Position.x, m_Box.YMin * 1.25 + m_Box.Transform.Position.y, m_Box.ZMin * 1.25 + m_Box.Transform.Position.z, m_Box.XMax * 1.25 + m_Box.Transform.Position.x, m_Box.YMax * 1.25 + m_Box.Transform.Position.y, m_Box.ZMax * 1.25 + m_Box.Transform.Position.z)
        For Each reference In m_Strectchers
            reference.Value.SceneObjectRef.Transform.Position = m_Box.Transform.Position + GetReferencePoint(reference.Key)
        Next
    End Sub

    ''' <summary>
    ''' Same as OnWidthChange, for Height.
    ''' </summary>
    Private Sub OnHeightChange(ByVal sender As DynamicLine, ByVal e As DynamicLine.DynamicLineEventArgs)
        m_Box.Height = e.Length
        m_Box.UpdateMesh()
        If Me.GetCollider() IsNot Nothing Then DirectCast(Me.GetCollider(), BoxCollider).AABB = New AxisAlignBox(m_Box.XMin * 1.25 + m_Box.Transform.Position.x, m_Box.YMin * 1.25 + m_Box.Transform.Position.y, m_Box.ZMin * 1.25 + m_Box.Transform.Position.z, m_Box.XMax * 1.25 + m_Box.Transform.Position.x, m_Box.YMax * 1.25 + m_Box.Transform.Position.y, m_Box.ZMax * 1.25 + m_Box.Transform.Position.z)
        For Each reference In m_Strectchers
            reference.Value.SceneObjectRef.Transform.Position = m_Box.Transform.Position + GetReferencePoint(reference.Key)
        Next
    End Sub

    ''' <summary>
    ''' Offset of a reference point from the box center: its unit vector scaled by the three
    ''' dimensions and halved. A unit vector of (1, 0, 0) with Length 4 gives (2, 0, 0).
    ''' </summary>
    Private Function GetReferencePoint(ByVal reference As CubeReferencePoint_e) As Vect
        Return (reference.ToUnitVect.HadamardProduct(New Vect(m_Box.Length, m_Box.Width, m_Box.Height)) / 2.0)
    End Function


#End Region
End Class
End Namespace
