Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine

Namespace SceneEngine_Toolkit.Prefabs


Partial Public Class Dynamic2DSketch

    ''' <summary>
    ''' Rebuilds the outline from the placed points and hands it to the IGLDrawComponent, where
    ''' Dynamic2DSketchExtruded reads it back. All points are in the sketch plane (Z = 0 of this
    ''' object). Until a shape has all its points, the points placed so far are joined by straight
    ''' segments; a polyline is always drawn that way. With fewer than two points nothing is drawn.
    ''' </summary>
    Protected Overridable Sub UpdateShape()
        Dim count As Integer = m_manipulators.Count
        Dim pline As TelvaBex.EFIPLine = Nothing

        Select Case SketchShape
            Case SketchShape_e.RectangleCorner
                ' P0 and P1 are opposite corners, e.g. (0,0) and (4,2) give (0,0), (4,0), (4,2),
                ' (0,2).
                If count >= 2 Then
                    pline = GetPolygon(Points(0), New Vect(Points(1).x, Points(0).y, Points(0).z), Points(1), New Vect(Points(0).x, Points(1).y, Points(0).z))
                End If
            Case SketchShape_e.RectangleCenter
                ' P0 is the centre and P1 a corner; the other corners are P1 mirrored about the
                ' centre on X, on both axes and on Y.
                If count >= 2 Then
                    pline = GetPolygon(Points(1), New Vect(2 * Points(0).x - Points(1).x, Points(1).y, Points(0).z), Points(0) * 2 - Points(1), New Vect(Points(1).x, 2 * Points(0).y - Points(1).y, Points(0).z))
                End If
            Case SketchShape_e.Rectangle3PtCorner, SketchShape_e.Parallelogram
                ' P0 to P1 is the first side and P2 the corner after P1, so the fourth corner is
                ' P0 + (P2 - P1).
                If count >= 3 Then
                    pline = GetPolygon(Points(0), Points(1), Points(2), Points(0) + Points(2) - Points(1))
                End If
            Case SketchShape_e.Rectangle3PtCenter
                ' P0 is the centre, P1 the middle of a side and P2 the corner after it: with
                ' u = P1 - P0 and v = P2 - P1 the corners are P0 + u + v, P0 - u + v, P0 - u - v
                ' and P0 + u - v.
                If count >= 3 Then
                    Dim u As Vect = Points(1) - Points(0)
                    Dim v As Vect = Points(2) - Points(1)
                    pline = GetPolygon(Points(0) + u + v, Points(0) - u + v, Points(0) - u - v, Points(0) + u - v)
                End If
            Case SketchShape_e.Circle
                ' P0 is the centre and P1 on the circle.
                If count >= 2 Then
                    pline = GetCircle(Points(0), Points(1))
                End If
            Case SketchShape_e.CirclePerimeter
                ' The circle goes through P0, P1 and P2.
                If count >= 3 Then
                    pline = GetCircle(GetCenterCircle(Points(0), Points(1), Points(2)), Points(0))
                End If
            Case SketchShape_e.SlotStraight
                ' P0 and P1 are the centres of the two ends, and P2 gives the half width.
                If count >= 3 Then
                    pline = GetStraightSlot(Points(0), Points(1), GetSlotHalfWidth(1, 2))
                End If
            Case SketchShape_e.SlotStraightCenterpoint
                ' P0 is the middle of the slot and P1 the centre of one end, so the other end is
                ' centred on P1 mirrored about P0.
                If count >= 3 Then
                    pline = GetStraightSlot(Points(0) * 2 - Points(1), Points(1), GetSlotHalfWidth(1, 2))
                End If
            Case SketchShape_e.SlotArc3Pt
                ' The centre line is the arc from P0 to P1 through P2, and P3 gives the half width.
                If count >= 4 Then
                    Dim center As Vect = GetCenterCircle(Points(0), Points(1), Points(2))
                    ' P2 on the right of the chord P0 to P1 means the arc turns counter-clockwise
                    ' from P0; otherwise it does from P1.
                    If (Points(1) - Points(0)).CrossProduct(Points(2) - Points(0)).z < 0 Then
                        pline = GetArcSlot(center, Points(0), Points(1), GetSlotHalfWidth(1, 3))
                    Else
                        pline = GetArcSlot(center, Points(1), Points(0), GetSlotHalfWidth(1, 3))
                    End If
                End If
            Case SketchShape_e.SlotArcCenterpoint
                ' P0 is the centre of the arc, which turns counter-clockwise from P1 to the
                ' direction of P2; P3 gives the half width.
                If count >= 4 Then
                    Dim radius As Double = Points(0).Distance(Points(1))
                    Dim arcEnd As Vect = Points(0) + (Points(2) - Points(0)) * (radius / Points(0).Distance(Points(2)))
                    pline = GetArcSlot(Points(0), Points(1), arcEnd, GetSlotHalfWidth(2, 3))
                End If
        End Select

        If pline Is Nothing AndAlso count >= 2 Then
            pline = New TelvaBex.EFIPLineClass()
            For i = 1 To count - 1
                AddSegment(pline, Points(i - 1), Points(i))
            Next
        End If

        Me.GetComponent(Of IGLDrawComponent).IGLDraw = pline
    End Sub

    ''' <summary>
    ''' Once the slot is completed the offset saved by AddPoint is used; while the last point is
    ''' still moving, its distance from the point it started on.
    ''' </summary>
    Private Function GetSlotHalfWidth(ByVal fromIndex As Integer, ByVal toIndex As Integer) As Double
        If Completed Then Return m_d
        Return Points(fromIndex).Distance(Points(toIndex))
    End Function

    Private Function GetPolygon(ByVal ParamArray corners() As Vect) As TelvaBex.EFIPLine
        Dim pline As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
        For i = 0 To corners.Length - 1
            AddSegment(pline, corners(i), corners((i + 1) Mod corners.Length))
        Next
        Return pline
    End Function

    ''' <summary>
    ''' Two counter-clockwise half circles, from the point on the circle to the opposite point and
    ''' back.
    ''' </summary>
    Private Function GetCircle(ByVal center As Vect, ByVal onCircle As Vect) As TelvaBex.EFIPLine
        Dim pline As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
        Dim opposite As Vect = center * 2 - onCircle
        AddArc(pline, onCircle, center, opposite, False)
        AddArc(pline, opposite, center, onCircle, False)
        Return pline
    End Function

    ''' <summary>
    ''' Slot around the segment from centre1 to centre2. With centre1 (0,0), centre2 (4,0) and half
    ''' width 1: (0,-1) to (4,-1), half circle around (4,0) to (4,1), (4,1) to (0,1), half circle
    ''' around (0,0) back to (0,-1).
    ''' </summary>
    Private Function GetStraightSlot(ByVal centre1 As Vect, ByVal centre2 As Vect, ByVal halfWidth As Double) As TelvaBex.EFIPLine
        Dim side As Vect = (centre2 - centre1).CrossProduct(Vect.UnitZ)
        side = side * (halfWidth / side.Norm)
        Dim pline As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
        AddSegment(pline, centre1 + side, centre2 + side)
        AddArc(pline, centre2 + side, centre2, centre2 - side, False)
        AddSegment(pline, centre2 - side, centre1 - side)
        AddArc(pline, centre1 - side, centre1, centre1 + side, False)
        Return pline
    End Function

    ''' <summary>
    ''' Slot around the counter-clockwise arc from arcStart to arcEnd about center: the outer arc,
    ''' a half circle around arcEnd, the inner arc back (clockwise), and a half circle around
    ''' arcStart.
    ''' </summary>
    Private Function GetArcSlot(ByVal center As Vect, ByVal arcStart As Vect, ByVal arcEnd As Vect, ByVal halfWidth As Double) As TelvaBex.EFIPLine
        Dim startSide As Vect = arcStart - center
        startSide = startSide * (halfWidth / startSide.Norm)
        Dim endSide As Vect = arcEnd - center
        endSide = endSide * (halfWidth / endSide.Norm)
        Dim pline As TelvaBex.EFIPLine = New TelvaBex.EFIPLineClass()
        AddArc(pline, arcStart + startSide, center, arcEnd + endSide, False)
        AddArc(pline, arcEnd + endSide, arcEnd, arcEnd - endSide, False)
        AddArc(pline, arcEnd - endSide, center, arcStart - startSide, True)
        AddArc(pline, arcStart - startSide, arcStart, arcStart + startSide, False)
        Return pline
    End Function

    Private Sub AddSegment(ByVal pline As TelvaBex.EFIPLine, ByVal startPoint As Vect, ByVal endPoint As Vect)
        Dim ed As TelvaBex.ELVENOArrete = New TelvaBex.ELVENOArreteClass()
        ed.setDepart(startPoint.x, startPoint.y, startPoint.z)
        ed.setFin(endPoint.x, endPoint.y, endPoint.z)
        pline.AddLast(ed)
    End Sub

    ''' <summary>
    ''' Arc edge (type 1) around center; clockwise sets sens to -1 as QuadrantAnnulus2DFactory does.
    ''' </summary>
    Private Sub AddArc(ByVal pline As TelvaBex.EFIPLine, ByVal startPoint As Vect, ByVal center As Vect, ByVal endPoint As Vect, ByVal clockwise As Boolean)
        Dim ed As TelvaBex.ELVENOArrete = New TelvaBex.ELVENOArreteClass()
        ed.ChangeType(1)
        CType(ed.Detail_Interface, TelvaBex.IEFIArc).setCentre(center.x, center.y, center.z)
        If clockwise Then
            CType(ed.Detail_Interface, TelvaBex.IEFIArc).sens = -1
        End If
        ed.setDepart(startPoint.x, startPoint.y, startPoint.z)
        ed.setFin(endPoint.x, endPoint.y, endPoint.z)
        pline.AddLast(ed)
    End Sub

End Class
End Namespace
