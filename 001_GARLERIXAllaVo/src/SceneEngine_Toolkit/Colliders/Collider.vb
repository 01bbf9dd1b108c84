' Scene-engine colliders give each shape an axis-aligned bounding box and a ray hit test. The
' planar shapes intersect the ray with the z = 0 plane through the local origin and then accept or
' reject the hit point by a rule on its x, y or distance from the origin. For a hit they report
' out_travel as the ray parameter at which z reaches 0. The box and shape fields are set only in
' Init (or in the rectangle's constructor), so those must run before BoundingBox or the ray test
' is used. MeshCollider and PolylineCollider take their geometry from the scene object they are
' attached to.
Imports GARLERIX.AllaVo.Eagle_Toolkit

Namespace SceneEngine_Toolkit.Colliders
Public Class Annulus2DCollider
    Inherits Eagle.SceneEngine.Collider

    Private m_innerRadius As Double
    Private m_outerRadius As Double
    Private m_AABB As Eagle.AxisAlignBox
    Public Sub Init(innerRadius As Double, outerRadius As Double)
        m_innerRadius = innerRadius
        m_outerRadius = outerRadius
        ' The box is flat (zero thickness in z) and spans the full outer disc, hole included.
        m_AABB = New Eagle.AxisAlignBox(-outerRadius, -outerRadius, 0.0, outerRadius, outerRadius, 0.0)
    End Sub
    Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
        Get
            Return m_AABB
        End Get
    End Property
    Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0) As Boolean
        Dim pt_loc As Eagle.Vect
        Intersection.IntersectionLinePlane(ray.direction, ray.origin, Eagle.Vect.UnitZ, New Eagle.Vect(0.0), pt_loc)
        Dim x As Double = pt_loc.Norm
        ' Example with inner 1 and outer 2: a hit at (1.5, 0) passes both checks, while (0.5, 0)
        ' falls in the hole and (2.5, 0) falls outside. Both radii are inclusive.
        If x < m_innerRadius Then Return False
        If x > m_outerRadius Then Return False
        ' Solves origin.z + t * direction.z = 0 for t. Example: origin z = 5 and direction z = -1
        ' give a travel of 5.
        out_travel = -ray.origin.z / ray.direction.z
        Return True
    End Function
    Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
        Throw New NotImplementedException()
    End Function

End Class


Public Class AxisAlignRectangle2DCollider
    Inherits Eagle.SceneEngine.Collider

    Private m_xmin As Double
    Private m_xmax As Double
    Private m_ymin As Double
    Private m_ymax As Double
    Private m_AABB As Eagle.AxisAlignBox

    ''' <summary>
    ''' The rectangle is centred on the origin. Example: length 4 and width 2 give x in [-2, 2] and
    ''' y in [-1, 1].
    ''' </summary>
    Public Sub Init(length As Double, width As Double)
        m_xmax = length / 2.0
        m_xmin = -m_xmax
        m_ymax = width / 2.0
        m_ymin = -m_ymax

        m_AABB = New Eagle.AxisAlignBox(m_xmin, m_ymin, 0.0, m_xmax, m_ymax, 0.0)
    End Sub


    ''' <summary>
    ''' Takes explicit bounds, so the rectangle may be off-centre. The caller keeps xmin &lt;= xmax
    ''' and ymin &lt;= ymax, or no point passes the range checks.
    ''' </summary>
    Public Sub New(xmin As Double, ymin As Double, xmax As Double, ymax As Double)
        m_xmax = xmax
        m_xmin = xmin
        m_ymax = ymax
        m_ymin = ymin
        m_AABB = New Eagle.AxisAlignBox(m_xmin, m_ymin, 0.0, m_xmax, m_ymax, 0.0)
    End Sub

    Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
        Get
            Return m_AABB
        End Get
    End Property
    Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0) As Boolean
        Dim pt_loc As Eagle.Vect
        Intersection.IntersectionLinePlane(ray.direction, ray.origin, Eagle.Vect.UnitZ, New Eagle.Vect(), pt_loc)
        Dim x As Double = Math.Abs(pt_loc.x)
        Dim y As Double = Math.Abs(pt_loc.y)
        ' The bounds are inclusive, so a hit exactly on an edge counts.
        If pt_loc.x < m_xmin OrElse pt_loc.x > m_xmax Then Return False
        If pt_loc.y < m_ymin OrElse pt_loc.y > m_ymax Then Return False
        out_travel = -ray.origin.z / ray.direction.z
        Return True
    End Function

    Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
        Throw New NotImplementedException()
    End Function

End Class


Public Class Circle2DCollider
    Inherits Eagle.SceneEngine.Collider

    Private m_radius As Double
    Private m_AABB As Eagle.AxisAlignBox

    Public Sub Init(radius As Double)
        m_radius = radius
        m_AABB = New Eagle.AxisAlignBox(-radius, -radius, 0.0, radius, radius, 0.0)
    End Sub
    Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
        Get
            Return m_AABB
        End Get
    End Property
    Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0) As Boolean
        Dim pt_loc As Eagle.Vect
        Intersection.IntersectionLinePlane(ray.direction, ray.origin, Eagle.Vect.UnitZ, New Eagle.Vect(0.0), pt_loc)
        Dim x As Double = pt_loc.Norm
        ' The distance is measured from the local origin, and a hit exactly on the rim counts.
        If x > m_radius Then Return False
        out_travel = -ray.origin.z / ray.direction.z
        Return True
    End Function
    Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
        Throw New NotImplementedException()
    End Function

End Class
Public Class MeshCollider
    Inherits Eagle.SceneEngine.Collider


    Private m_AABB As Eagle.AxisAlignBox
    Public Sub Init()

        ' The scene object must already carry a CustomMeshComponent whose ELVENOMesh is an
        ' IEFIMesh, or the cast fails.
        With Me.SceneObjectRef.GetComponent(Of Eagle.SceneEngine.CustomMeshComponent)
            ' The mesh's own box extents are copied once here, so later changes to the mesh do not
            ' update the bounding box.
            Dim box = DirectCast(.ELVENOMesh, TelvaBex.IEFIMesh).box
            m_AABB = New Eagle.AxisAlignBox(box.xmin, box.ymin, box.zmin, box.xmax, box.ymax, box.zmax)
        End With

    End Sub

    Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
        Get
            Return m_AABB
        End Get
    End Property

    Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0) As Boolean
        ' The result is decided by the bounding box alone. Any ray through the box counts as a
        ' hit, and out_travel is whatever the box test reports.
        If Not Eagle.Collision.IsColliding(Me.BoundingBox, ray, out_travel) Then
            Return False
        Else
            With Me.SceneObjectRef.GetComponent(Of Eagle.SceneEngine.CustomMeshComponent)
            End With
            Return True
        End If
    End Function

    Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
        Throw New NotImplementedException()
    End Function

End Class
Public Class PolylineCollider
    Inherits Eagle.SceneEngine.Collider

    Public Sub Init()
    End Sub

    Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
        Get
            ' Read on every access from the attached Polyline, so it follows point edits without a
            ' new Init call.
            Return DirectCast(Me.SceneObjectRef, AllaVo.SceneEngine_Toolkit.Prefabs.Polyline).BoundingBox
        End Get
    End Property

    Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0) As Boolean
        ' Widened by the capsule radius below: a straight polyline's own box is flat.
        Dim box = Me.BoundingBox
        If Not Eagle.Collision.IsColliding(New Eagle.AxisAlignBox(box.Xmin - 0.0008, box.Ymin - 0.0008, box.Zmin - 0.0008, box.Xmax + 0.0008, box.Ymax + 0.0008, box.Zmax + 0.0008), ray, out_travel) Then
            Return False
        Else
            Dim pt_start, pt_end As Eagle.Vect
            ' Each pair of consecutive points forms one segment. With fewer than two points the
            ' loop does not run and the method returns False.
            For J = 0 To DirectCast(Me.SceneObjectRef, AllaVo.SceneEngine_Toolkit.Prefabs.Polyline).Points.Count - 2
                pt_start = DirectCast(Me.SceneObjectRef, AllaVo.SceneEngine_Toolkit.Prefabs.Polyline).Points(J)
                pt_end = DirectCast(Me.SceneObjectRef, AllaVo.SceneEngine_Toolkit.Prefabs.Polyline).Points(J + 1)
                ' Each segment becomes a capsule from its midpoint and half-length vector. The
                ' first segment hit in point order returns, and its out_travel is reported even if
                ' a later segment lies nearer along the ray.
                If Eagle.Collision.IsColliding(New Eagle.Capsule((pt_start + pt_end) / 2.0, (pt_end - pt_start) / 2.0, 0.0008), ray, out_travel) Then
                    Return True
                End If
            Next J
            Return False
        End If
    End Function
    Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
        Throw New NotImplementedException()
    End Function

End Class


Public Class Quadrant2DCollider
    Inherits Eagle.SceneEngine.Collider

    Private m_radius As Double
    Private m_AABB As Eagle.AxisAlignBox

    Public Sub Init(radius As Double)
        m_radius = radius
        ' The box covers only the first quadrant, from the origin out to the radius on x and y.
        m_AABB = New Eagle.AxisAlignBox(0.0, 0.0, 0.0, radius, radius, 0.0)
    End Sub
    Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
        Get
            Return m_AABB
        End Get
    End Property
    Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0) As Boolean
        Dim pt_loc As Eagle.Vect
        Intersection.IntersectionLinePlane(ray.direction, ray.origin, Eagle.Vect.UnitZ, New Eagle.Vect(0.0), pt_loc)
        Dim x As Double = pt_loc.x
        Dim y As Double = pt_loc.y
        ' Only points with x >= 0 and y >= 0 belong to the quarter disc. Example with radius 1:
        ' (0.6, 0.6) has distance about 0.85 and passes, while (-0.1, 0.5) is rejected here.
        If x < 0 Then Return False
        If y < 0 Then Return False
        If pt_loc.Norm > m_radius Then Return False
        out_travel = -ray.origin.z / ray.direction.z
        Return True
    End Function

    Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
        Throw New NotImplementedException()
    End Function

End Class

Public Class QuadrantAnnulus2DCollider
    Inherits Eagle.SceneEngine.Collider

    Private m_innerRadius As Double
    Private m_outerRadius As Double
    Private m_AABB As Eagle.AxisAlignBox
    Public Sub Init(innerRadius As Double, outerRadius As Double)
        m_innerRadius = innerRadius
        m_outerRadius = outerRadius
        ' The box is the full first-quadrant square up to the outer radius, including the inner
        ' cut-out.
        m_AABB = New Eagle.AxisAlignBox(0.0, 0.0, 0.0, outerRadius, outerRadius, 0.0)
    End Sub
    Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
        Get
            Return m_AABB
        End Get
    End Property
    Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0) As Boolean
        Dim pt_loc As Eagle.Vect
        Intersection.IntersectionLinePlane(ray.direction, ray.origin, Eagle.Vect.UnitZ, New Eagle.Vect(0.0), pt_loc)
        Dim x As Double = pt_loc.x
        Dim y As Double = pt_loc.y
        ' The quadrant is tested before the radial band. Example with inner 1 and outer 2: (1, 1)
        ' has r about 1.41 and passes, while (0.5, 0.5) has r about 0.71 and is rejected as inside
        ' the cut-out.
        If x < 0 Then Return False
        If y < 0 Then Return False
        Dim r As Double = pt_loc.Norm
        If r < m_innerRadius Then Return False
        If r > m_outerRadius Then Return False
        out_travel = -ray.origin.z / ray.direction.z
        Return True
    End Function
    Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
        Throw New NotImplementedException()
    End Function

End Class
End Namespace
