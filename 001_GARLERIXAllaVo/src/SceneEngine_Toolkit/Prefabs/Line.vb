Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Straight segment from StartPoint to EndPoint, drawn as a one-edge kernel polyline through
    ''' an IGLDrawComponent with the 2D material of its Render3D.
    ''' </summary>
    Public Class Line
        Inherits SceneObject

        Public Sub New(startPoint As Vect, endPoint As Vect, Optional collidable As Boolean = False)
            Me.StartPoint = startPoint
            Me.EndPoint = endPoint

            Dim render = CreateComponent(Of Render3D)(0)
            render.BaseMaterial = ColorsMgr.MeshBox
            render.BaseMaterial2D = ColorsMgr.DynamicMesh2D
            CreateComponent(Of IGLDrawComponent)(0)
            UpdateLine()
            'If collidable is activated: add box collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                Dim collider = CreateCollider(Of BoxCollider)()
                ' The box spans the two end points, e.g. (0,0,0) and (100,0,0) give a box with
                ' no thickness in Y and Z.
                collider.AABB = New AxisAlignBox(System.Math.Min(startPoint.x, endPoint.x), System.Math.Min(startPoint.y, endPoint.y), System.Math.Min(startPoint.z, endPoint.z),
                                                 System.Math.Max(startPoint.x, endPoint.x), System.Math.Max(startPoint.y, endPoint.y), System.Math.Max(startPoint.z, endPoint.z))
            End If
        End Sub

        ''' <summary>
        ''' Setting a point does not redraw the segment: call UpdateLine afterwards.
        ''' </summary>
        Public Property StartPoint As Vect
        Public Property EndPoint As Vect

        ''' <summary>
        ''' Distance between the two points, e.g. (0,0,0) and (3,4,0) give 5.
        ''' </summary>
        Public ReadOnly Property Length As Double
            Get
                Return StartPoint.Distance(EndPoint)
            End Get
        End Property

        ''' <summary>
        ''' Rebuilds the drawn segment from StartPoint and EndPoint; the collider keeps its size
        ''' from construction.
        ''' </summary>
        Public Sub UpdateLine()
            Dim pline As EFIPLine = New EFIPLineClass()
            Dim ed As ELVENOArrete = New ELVENOArreteClass()
            ed.setDepart(StartPoint.x, StartPoint.y, StartPoint.z)
            ed.setFin(EndPoint.x, EndPoint.y, EndPoint.z)
            pline.AddLast(ed)
            GetComponent(Of IGLDrawComponent)(0).IGLDraw = pline
        End Sub
    End Class
End Namespace
