Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Colliders
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Chain of segments through Points, in list order, drawn as a kernel polyline through an
    ''' IGLDrawComponent. With Closed, a last segment joins the last point back to the first.
    ''' </summary>
    Public Class Polyline
        Inherits SceneObject

        Private m_Points As New List(Of Vect)
        Private m_Closed As Boolean = False

        ''' <summary>
        ''' Starts with no points. A collidable polyline is picked segment by segment through a
        ''' PolylineCollider, which reads Points and BoundingBox on every test.
        ''' </summary>
        Public Sub New(Optional collidable As Boolean = False)
            Dim render = CreateComponent(Of Render3D)(0)
            render.BaseMaterial = ColorsMgr.MeshBox
            render.BaseMaterial2D = ColorsMgr.DynamicMesh2D
            CreateComponent(Of IGLDrawComponent)(0)
            'If collidable is activated: add polyline collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                CreateCollider(Of PolylineCollider)().Init()
            End If
        End Sub

        ''' <summary>
        ''' Assigning a new list redraws the polyline. Changing the list in place does not.
        ''' </summary>
        Public Property Points As List(Of Vect)
            Get
                Return m_Points
            End Get
            Set(value As List(Of Vect))
                m_Points = value
                UpdatePolyline()
            End Set
        End Property

        Public Property Closed As Boolean
            Get
                Return m_Closed
            End Get
            Set(value As Boolean)
                m_Closed = value
                UpdatePolyline()
            End Set
        End Property

        ''' <summary>
        ''' Smallest box holding every point, e.g. (0,0,0), (10,5,0) and (4,-2,0) give (0,-2,0) to
        ''' (10,5,0). Nothing while there is no point.
        ''' </summary>
        Public ReadOnly Property BoundingBox As AxisAlignBox
            Get
                If m_Points.Count = 0 Then Return Nothing
                Dim bbox As New AxisAlignBox(m_Points(0).x, m_Points(0).y, m_Points(0).z, m_Points(0).x, m_Points(0).y, m_Points(0).z)
                For Each pt In m_Points
                    bbox = bbox.Add(pt)
                Next
                Return bbox
            End Get
        End Property

        ''' <summary>
        ''' With fewer than two points there is no segment and nothing is drawn.
        ''' </summary>
        Private Sub UpdatePolyline()
            Dim drawComp = GetComponent(Of IGLDrawComponent)(0)
            If m_Points.Count < 2 Then
                drawComp.IGLDraw = Nothing
                Return
            End If

            Dim pline As EFIPLine = New EFIPLineClass()
            Dim ed As ELVENOArrete = New ELVENOArreteClass()
            ed.setDepart(m_Points(0).x, m_Points(0).y, m_Points(0).z)
            ed.setFin(m_Points(1).x, m_Points(1).y, m_Points(1).z)
            pline.AddLast(ed)
            For i = 2 To m_Points.Count - 1
                ed = New ELVENOArreteClass()
                ed.setFin(m_Points(i).x, m_Points(i).y, m_Points(i).z)
                pline.AddLast(ed)
            Next
            If m_Closed Then
                ed = New ELVENOArreteClass()
                ed.setFin(m_Points(0).x, m_Points(0).y, m_Points(0).z)
                pline.AddLast(ed)
            End If
            drawComp.IGLDraw = pline
        End Sub
    End Class
End Namespace
