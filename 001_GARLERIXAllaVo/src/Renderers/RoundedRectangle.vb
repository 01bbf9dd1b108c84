' Builds closed rounded-rectangle paths and fills or outlines them with anti-aliasing. The path is
' traced clockwise from the top-left corner as four arcs joined by straight edges. Its bottom edge
' can be replaced by a curve, and the returned GraphicsPath belongs to the caller.
Imports System.Drawing.Drawing2D
Namespace Renderers
Public Class RoundedRectangle
    Public Shared Function DrawRoundedRectanglePath(ByVal rect As Rectangle, ByVal radius As Short) As GraphicsPath
        Return DrawRoundedRectanglePath(rect, radius, False)
    End Function

    Public Shared Function DrawRoundedRectanglePath(ByVal rect As Rectangle, ByVal radius As Short, ByVal dropstyle As Boolean) As GraphicsPath
        ' Each corner arc sits in a square as wide as the diameter: radius 5 gives a 10 by 10
        ' square at each corner.
        Dim diameter As Short = radius * 2
        Dim path As New GraphicsPath()
        path.StartFigure()
        ' A radius of 0 skips every arc, and the straight edges alone form a sharp-cornered
        ' rectangle.
        If radius > 0 Then path.AddArc(rect.Left, rect.Top, diameter, diameter, 180, 90)
        path.AddLine(rect.Left + radius, rect.Top, rect.Right - radius, rect.Top)
        If radius > 0 Then path.AddArc(rect.Right - diameter, rect.Top, diameter, diameter, 270, 90)
        path.AddLine(rect.Right, rect.Top + radius, rect.Right, rect.Bottom - radius)
        If radius > 0 Then path.AddArc(rect.Right - diameter, rect.Bottom - diameter, diameter, diameter, 0, 90)
        ' The drop style bends the bottom edge with a Bezier whose two control points sit at
        ' mid-width, one twentieth of the height above the bottom. A height of 100 puts them 5
        ' pixels up, so the edge bows inward.
        If dropstyle Then
            path.AddBezier(New Point(rect.Right - radius, rect.Bottom), New Point(rect.Left + rect.Width / 2, rect.Bottom - rect.Height / 20), New Point(rect.Left + rect.Width / 2, rect.Bottom - rect.Height / 20), New Point(rect.Left + radius, rect.Bottom))

        Else
            path.AddLine(rect.Right - radius, rect.Bottom, rect.Left + radius, rect.Bottom)

        End If
        If radius > 0 Then path.AddArc(rect.Left, rect.Bottom - diameter, diameter, diameter, 90, 90)
        path.AddLine(rect.Left, rect.Bottom - radius, rect.Left, rect.Top + radius)
        path.CloseFigure()
        Return path
    End Function

    Public Shared Function DrawFilledRoundedRectangle(ByVal g As Graphics, ByVal rectBrush As Brush, ByVal rect As Rectangle, ByVal radius As Short) As GraphicsPath
        Dim path As GraphicsPath = DrawRoundedRectanglePath(rect, radius)
        ' The caller's smoothing mode is saved and restored, so anti-aliasing only affects this
        ' fill.
        Dim smoothmode As SmoothingMode = g.SmoothingMode
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.FillPath(rectBrush, path)
        g.SmoothingMode = smoothmode
        Return path
    End Function

    Public Shared Function DrawRoundedRectangle(ByVal g As Graphics, ByVal pen As Pen, ByVal rect As Rectangle, ByVal radius As Short)
        Dim path As GraphicsPath = DrawRoundedRectanglePath(rect, radius)
        ' The smoothing mode is restored after drawing, so the caller's Graphics state is
        ' unchanged.
        Dim smoothmode As SmoothingMode = g.SmoothingMode
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.DrawPath(pen, path)
        g.SmoothingMode = smoothmode
        Return path
    End Function
End Class
End Namespace
