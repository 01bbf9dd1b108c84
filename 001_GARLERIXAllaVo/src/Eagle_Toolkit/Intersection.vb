' Computes where a line meets a plane and projects a point onto a plane or a line. Each result is
' written to a ByRef argument, and the function returns False when a direction or normal is null
' within tolerance. On False the output argument is left as it was. The Ray and Plane overloads
' unpack origin and direction or normal and pass them to the vector forms, and line projection
' reuses plane projection.
Imports GARLERIX.Eagle

Namespace Eagle_Toolkit
Public Class Intersection
    Public Overloads Shared Function IntersectionLinePlane(ByVal DirectionLine As Vect, ByVal OriginLine As Vect, ByVal NormalPlane As Vect, ByVal OriginPlane As Vect, ByRef IntersectionPoint As Vect) As Boolean
        If DirectionLine.IsNullTolerance Then Return False
        If NormalPlane.IsNullTolerance Then Return False

        Dim coefF As Double = Vect.DotProduct(DirectionLine, NormalPlane)
        ' A direction perpendicular to the normal means the line is parallel to the plane. It
        ' meets the plane only when it lies inside it, and then the line origin is reported as the
        ' point.
        If System.Math.Abs(coefF) < Eagle.Math.EPSILON Then
            If System.Math.Abs(Vect.DotProduct(OriginLine - OriginPlane, NormalPlane)) < Eagle.Math.EPSILON Then
                IntersectionPoint = New Vect(OriginLine)
                Return True
            Else
                Return False
            End If

        Else
            ' The origin moves along the direction by the ratio of its offset from the plane to
            ' coefF. For origin (0,0,5), direction (0,0,1) and a plane through (0,0,0) with normal
            ' (0,0,1), the ratio is 5/1 and the point is (0,0,0).
            IntersectionPoint = OriginLine - DirectionLine * (Vect.DotProduct(OriginLine - OriginPlane, NormalPlane) / coefF)
            Return True
        End If
    End Function

    Public Overloads Shared Function IntersectionLinePlane(ByVal Line As Ray, ByVal Plane As Plane, ByRef IntersectionPoint As Vect) As Boolean
        Return IntersectionLinePlane(Line.direction, Line.origin, Plane.normal, Plane.origin, IntersectionPoint)
    End Function

    Public Overloads Shared Function ProjectionPointOnPlane(ByVal Point As Vect, ByVal Plane As Plane, ByRef ProjectionPoint As Vect) As Boolean
        Return ProjectionPointOnPlane(Point, Plane.normal, Plane.origin, ProjectionPoint)
    End Function

    Public Overloads Shared Function ProjectionPointOnPlane(ByVal Point As Vect, ByVal NormalPlane As Vect, ByVal OriginPlane As Vect, ByRef ProjectionPoint As Vect) As Boolean
        If NormalPlane.IsNullTolerance Then Return False

        ProjectionPoint = Point - NormalPlane * (Vect.DotProduct(Point - OriginPlane, NormalPlane) / NormalPlane.Norm2)
        Return True
    End Function

    Public Overloads Shared Function ProjectionPointOnLine(ByVal Point As Vect, ByVal Line As Ray, ByRef ProjectionPoint As Vect) As Boolean
        Return ProjectionPointOnLine(Point, Line.direction, Line.origin, ProjectionPoint)
    End Function

    Public Overloads Shared Function ProjectionPointOnLine(ByVal Point As Vect, ByVal DirectionLine As Vect, ByVal OriginLine As Vect, ByRef ProjectionPoint As Vect) As Boolean
        ' The roles are swapped here: the line origin is projected onto the plane through Point
        ' whose normal is the line direction, which gives the foot of the perpendicular from Point
        ' to the line.
        Return ProjectionPointOnPlane(OriginLine, DirectionLine, Point, ProjectionPoint)
    End Function
End Class
End Namespace
