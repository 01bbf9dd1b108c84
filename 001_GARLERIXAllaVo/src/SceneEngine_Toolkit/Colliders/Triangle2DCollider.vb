Imports GARLERIX.Eagle.SceneEngine

Namespace SceneEngine_Toolkit.Colliders
    ''' <summary>
    ''' Hit-test triangle lying in the plane Z = 0. Only the x and y of the three points are used,
    ''' and the triangle may be wound either way.
    ''' </summary>
    Public Class Triangle2DCollider
        Inherits Collider

        ' Point 1 in plane XY
        Private m_point1 As Eagle.Vect

        ' Point 2 in plane XY
        Private m_point2 As Eagle.Vect

        ' Point 3 in plane XY
        Private m_point3 As Eagle.Vect

        ''' <summary>
        ''' Axis Align Box of the triangle
        ''' </summary>
        Private m_AABB As Eagle.AxisAlignBox

        ''' <summary>
        ''' Axis Align Box of the triangle
        ''' </summary>
        Public Overrides ReadOnly Property BoundingBox As Eagle.AxisAlignBox
            Get
                Return m_AABB
            End Get
        End Property

        ''' <summary>
        ''' Check if ray is in intersection with collider.
        ''' </summary>
        ''' <param name="ray">input ray</param>
        ''' <param name="out_travel">travel from start to intersection if colliding else outside values</param>
        ''' <returns>True if is colliding else false</returns>
        Protected Overrides Function _isColliding(ray As Eagle.Ray, Optional ByRef out_travel As Double = 0.0) As Boolean
            Dim intersectionPoint As Eagle.Vect

            intersectionPoint = New Eagle.Vect()
            ' The ray is cut with the plane Z = 0 (normal UnitZ through the origin), the same
            ' plane the bounding box is built in.
            Eagle_Toolkit.Intersection.IntersectionLinePlane(ray.direction, ray.origin, Eagle.Vect.UnitZ, New Eagle.Vect(), intersectionPoint)

            Dim d1 As Double = Sign(intersectionPoint, m_point1, m_point2)
            Dim hasNegative, hasPositive As Boolean
            Dim d2 As Double = Sign(intersectionPoint, m_point2, m_point3)
            Dim d3 As Double = Sign(intersectionPoint, m_point3, m_point1)

            ' A point is inside when the three signs never disagree: all >= 0 or all <= 0. So
            ' either winding works, and a point exactly on an edge or corner counts as a hit.
            hasNegative = d1 < 0.0 OrElse d2 < 0.0 OrElse d3 < 0.0
            hasPositive = d1 > 0.0 OrElse d2 > 0.0 OrElse d3 > 0.0

            out_travel = -ray.origin.z / ray.direction.z
            Return Not hasNegative OrElse Not hasPositive
        End Function

        Private Function Sign(ByVal p1 As Eagle.Vect, ByVal p2 As Eagle.Vect, ByVal p3 As Eagle.Vect) As Double
            ' 2D cross product of (p1 - p3) and (p2 - p3). Its sign tells which side of the line
            ' p3-p2 p1 is on. Example: p1 (0.2, 0.2), p2 (0, 0), p3 (1, 0) gives 0.2.
            Return (p1.x - p3.x) * (p2.y - p3.y) - (p2.x - p3.x) * (p1.y - p3.y)
        End Function

        Protected Overrides Function _isHovering(x As Double, y As Double) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Sub Init(p1 As Eagle.Vect, p2 As Eagle.Vect, p3 As Eagle.Vect)
            m_point1 = p1
            m_point2 = p2
            m_point3 = p3

            Dim xmin As Double = Eagle.Math.Min(New Double() {m_point1.x, m_point2.x, m_point3.x})
            Dim xmax As Double = Eagle.Math.Max(New Double() {m_point1.x, m_point2.x, m_point3.x})
            Dim ymin As Double = Eagle.Math.Min(New Double() {m_point1.y, m_point2.y, m_point3.y})
            Dim ymax As Double = Eagle.Math.Max(New Double() {m_point1.y, m_point2.y, m_point3.y})

            ' The box is flat at Z = 0, matching the plane used by _isColliding.
            m_AABB = New Eagle.AxisAlignBox(xmin, ymin, 0.0, xmax, ymax, 0.0)
        End Sub
    End Class
End Namespace
