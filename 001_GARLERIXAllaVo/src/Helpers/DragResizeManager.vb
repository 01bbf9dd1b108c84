Namespace Helpers
''' <summary>
''' Runtime engine of ControlDragResizer: the user drags a control with the left mouse button inside
''' its container, or resizes it by grabbing one of its edges or corners.
''' </summary>
Public Class DragResizeManager

#Region "Variabili membro"

    ''' <summary>
    ''' Width in pixels of the band along each edge where a press resizes instead of moving.
    ''' </summary>
    Private Const EdgeSize As Integer = 4

    Private ReadOnly _control As Control
    Private ReadOnly _container As Control
    Private _active As Boolean = False
    ''' <summary>
    ''' Press point in container coordinates and the bounds the control had at that moment.
    ''' </summary>
    Private _startPoint As Point
    Private _startBounds As Rectangle
    Private _left, _right, _top, _bottom As Boolean

#End Region

#Region "Costruttori"

    Private Sub New(ByVal ctrl As Control, ByVal container As Control)
        _control = ctrl
        _container = container
    End Sub

#End Region

#Region "Funzioni"

    ''' <summary>
    ''' Makes ctrl draggable and resizable with the mouse. ctrl must be a direct child of container.
    ''' </summary>
    Public Shared Sub BeginAction(ByVal ctrl As Control, ByVal container As Control)
        Dim manager As New DragResizeManager(ctrl, container)
        AddHandler ctrl.MouseDown, AddressOf manager.OnMouseDown
        AddHandler ctrl.MouseMove, AddressOf manager.OnMouseMove
        AddHandler ctrl.MouseUp, AddressOf manager.OnMouseUp
    End Sub

    Private Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        ' The edges under the pointer are fixed at the press; none of them means a move.
        _left = e.X < EdgeSize
        _right = e.X >= _control.Width - EdgeSize
        _top = e.Y < EdgeSize
        _bottom = e.Y >= _control.Height - EdgeSize
        _startPoint = _control.Location + CType(e.Location, Size)
        _startBounds = _control.Bounds
        _active = True
    End Sub

    Private Sub OnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not _active Then
            _control.Cursor = GetCursor(e.X < EdgeSize Or e.X >= _control.Width - EdgeSize, e.Y < EdgeSize Or e.Y >= _control.Height - EdgeSize,
                                        (e.X < EdgeSize) = (e.Y < EdgeSize))
            Return
        End If

        ' Pointer position in container coordinates, so the offset does not drift while the control moves.
        Dim point As Point = _control.Location + CType(e.Location, Size)
        Dim dx As Integer = point.X - _startPoint.X
        Dim dy As Integer = point.Y - _startPoint.Y
        Dim bounds As Rectangle = _startBounds
        Dim area As Rectangle = _container.ClientRectangle

        If Not (_left Or _right Or _top Or _bottom) Then
            ' A move keeps the size and stops at the container's borders.
            bounds.X = Math.Max(area.Left, Math.Min(bounds.X + dx, area.Right - bounds.Width))
            bounds.Y = Math.Max(area.Top, Math.Min(bounds.Y + dy, area.Bottom - bounds.Height))
        Else
            If _left Then bounds.X += dx : bounds.Width -= dx
            If _right Then bounds.Width += dx
            If _top Then bounds.Y += dy : bounds.Height -= dy
            If _bottom Then bounds.Height += dy
            ' The control keeps room for its grab bands and does not grow past the container.
            If bounds.Width < 3 * EdgeSize OrElse bounds.Height < 3 * EdgeSize Then Return
            bounds.Intersect(area)
        End If
        _control.Bounds = bounds
    End Sub

    Private Sub OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        _active = False
    End Sub

    ''' <summary>
    ''' Cursor for the pointer over a horizontal and/or vertical edge; diagonal tells the corner kind
    ''' (top-left or bottom-right when True).
    ''' </summary>
    Private Shared Function GetCursor(ByVal horizontal As Boolean, ByVal vertical As Boolean, ByVal diagonal As Boolean) As Cursor
        If horizontal And vertical Then Return If(diagonal, Cursors.SizeNWSE, Cursors.SizeNESW)
        If horizontal Then Return Cursors.SizeWE
        If vertical Then Return Cursors.SizeNS
        Return Cursors.SizeAll
    End Function

#End Region

End Class
End Namespace
