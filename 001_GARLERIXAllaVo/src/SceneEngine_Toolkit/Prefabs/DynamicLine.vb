' Wraps a Line in a scene object with one draggable handle per end, so the segment can be reshaped
' in the view. Each handle is an Origin2D child carrying a ManipulatorComponent. A drag writes the
' new position into the matching end of the line, rebuilds the line and its optional box collider,
' then raises OnLengthChange. Setting StartPoint or EndPoint in code moves the handle and the line
' together but raises no event.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs
    Public Class DynamicLine
        Inherits SceneObject

        ''' <summary>
        ''' Payload of OnLengthChange; Length is read from the line after it has been rebuilt.
        ''' </summary>
        Public Class DynamicLineEventArgs
            Inherits EventArgs
            Public Property Length As Double
        End Class

        Public Delegate Sub DynamicLineEventHandling(sender As DynamicLine, e As DynamicLineEventArgs)


        Private m_Line As Line
        ''' <summary>
        ''' Handles in fixed order: index 0 drives the line start and index 1 the end; the
        ''' properties and the drag handler depend on that order.
        ''' </summary>
        Private m_EndPoints As New List(Of ManipulatorComponent)

        Public Event OnLengthChange As DynamicLineEventHandling

        ''' <summary>
        ''' Works on the child line's Render3D, not this object's own; assigning Nothing is ignored
        ''' and keeps the current material.
        ''' </summary>
        Public Property Material As Material2D
            Get
                Return m_Line.GetComponent(Of Render3D)().BaseMaterial2D
            End Get
            Set(value As Material2D)
                If value IsNot Nothing Then
                    m_Line.GetComponent(Of Render3D)().BaseMaterial2D = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Moves handle 0 and the line start together so they stay in step, then rebuilds.
        ''' </summary>
        Public Property StartPoint As Vect
            Get
                Return m_EndPoints(0).Transform.Position
            End Get
            Set(value As Vect)
                m_EndPoints(0).Transform.Position = value
                m_Line.StartPoint = value
                UpdateLine()
            End Set
        End Property
        Public Property EndPoint As Vect
            Get
                Return m_EndPoints(1).Transform.Position
            End Get
            Set(value As Vect)
                m_EndPoints(1).Transform.Position = value
                m_Line.EndPoint = value
                UpdateLine()
            End Set
        End Property
        ''' <summary>
        ''' Handles are added start first, then end, to match m_EndPoints indexing. When collidable,
        ''' the box encloses both ends padded by 20 on every axis: start (0,0,0) and end (100,50,0)
        ''' give (-20,-20,-20) to (120,70,20), so even a flat line gets a box with volume.
        ''' </summary>
        Public Sub New(startPoint As Vect, endPoint As Vect, Optional collidable As Boolean = False)
            CreateComponent(Of Render3D)()

            m_Line = New Line(startPoint, endPoint, False)
            AddChild(m_Line)

            Dim o As New Origin2D(True)
            Dim m As ManipulatorComponent
            o.Transform.Position = startPoint
            m = o.CreateComponent(Of ManipulatorComponent)()
            m.Constraint = ManipulatorComponent.MovementConstraint_e.View_Translation
            AddHandler m.OnDrag, AddressOf OnManipulatorDrag
            AddChild(o)
            m_EndPoints.Add(m)

            o = New Origin2D(True)
            o.Transform.Position = endPoint
            m = o.CreateComponent(Of ManipulatorComponent)()
            m.Constraint = ManipulatorComponent.MovementConstraint_e.View_Translation
            AddHandler m.OnDrag, AddressOf OnManipulatorDrag
            AddChild(o)
            m_EndPoints.Add(m)

            If collidable Then
                CreateComponent(Of SelectionComponent)
                Dim c As BoxCollider = CreateCollider(Of BoxCollider)()
                Dim minP = New Vect(Math.Min(startPoint.x, endPoint.x), Math.Min(startPoint.y, endPoint.y), Math.Min(startPoint.z, endPoint.z))
                Dim maxP = New Vect(Math.Max(startPoint.x, endPoint.x), Math.Max(startPoint.y, endPoint.y), Math.Max(startPoint.z, endPoint.z))
                c.AABB = New AxisAlignBox(minP.x - 20, minP.y - 20, minP.z - 20, maxP.x + 20, maxP.y + 20, maxP.z + 20)
            End If
        End Sub

        ''' <summary>
        ''' Any sender other than the first handle is treated as the end handle. The event fires
        ''' after UpdateLine, so listeners see the rebuilt length.
        ''' </summary>
        Private Sub OnManipulatorDrag(sender As ManipulatorComponent, e As ManipulatorComponent.ManipulatorEventArgs)
            If m_EndPoints.IndexOf(sender) = 0 Then
                m_Line.StartPoint = e.Position
            Else
                m_Line.EndPoint = e.Position
            End If
            UpdateLine()
            Dim args As New DynamicLineEventArgs
            args.Length = m_Line.Length
            RaiseEvent OnLengthChange(Me, args)
        End Sub

        ''' <summary>
        ''' When a collider exists, its box is recomputed with the same 20-unit padding as the
        ''' constructor; otherwise only the line is rebuilt.
        ''' </summary>
        Public Sub UpdateLine()
            m_Line.UpdateLine()
            Dim collider As BoxCollider = GetCollider()
            If collider IsNot Nothing Then
                Dim minP = New Vect(Math.Min(m_Line.StartPoint.x, m_Line.EndPoint.x), Math.Min(m_Line.StartPoint.y, m_Line.EndPoint.y), Math.Min(m_Line.StartPoint.z, m_Line.EndPoint.z))
                Dim maxP = New Vect(Math.Max(m_Line.StartPoint.x, m_Line.EndPoint.x), Math.Max(m_Line.StartPoint.y, m_Line.EndPoint.y), Math.Max(m_Line.StartPoint.z, m_Line.EndPoint.z))
                collider.AABB = New AxisAlignBox(minP.x - 20, minP.y - 20, minP.z - 20, maxP.x + 20, maxP.y + 20, maxP.z + 20)
            End If

        End Sub

    End Class
End Namespace
