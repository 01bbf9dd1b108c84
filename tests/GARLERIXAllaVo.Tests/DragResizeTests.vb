Imports GARLERIX.AllaVo
Imports GARLERIX.AllaVo.Controls

Public Class DragResizeTests

    ''' <summary>A panel the test can press, drag and release with the left mouse button.</summary>
    Private Class Handle
        Inherits Panel
        ''' <summary>
        ''' Press at from, one move with the left button held to to, release at to, all in the
        ''' control's own client coordinates.
        ''' </summary>
        Public Sub Drag(from As Point, [to] As Point)
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, from.X, from.Y, 0))
            OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, [to].X, [to].Y, 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, [to].X, [to].Y, 0))
        End Sub
    End Class

    <Fact>
    Public Sub ControlDragResizer_DragsAndResizesChosenControlsOnly()
        Using form As New Form With {.ClientSize = New Size(300, 200)}, resizer As New ControlDragResizer()
            Dim a As New Handle With {.Name = "a", .Bounds = New Rectangle(10, 10, 50, 40)}
            Dim b As New Handle With {.Name = "b", .Bounds = New Rectangle(100, 10, 50, 40)}
            form.Controls.AddRange({a, b})
            resizer.ContainerControl = form
            ' Writing through the indexer marks b as excluded; a gets no explicit entry.
            resizer.TargetControls("b") = False
            ' The editor hands back the dictionary it was given.
            resizer.TargetControls = resizer.TargetControls
            form.Show()

            ' A press inside the control moves it: the offset (30, 10) takes the origin from (10,
            ' 10) to (40, 20) and leaves the 50 x 40 size alone.
            a.Drag(New Point(20, 20), New Point(50, 30))
            Assert.Equal(New Rectangle(40, 20, 50, 40), a.Bounds)
            ' (49, 39) is the bottom right corner of a 50 x 40 control, so dragging it by (20, 5)
            ' resizes to 70 x 45 and keeps the origin.
            a.Drag(New Point(49, 39), New Point(69, 44))
            Assert.Equal(New Rectangle(40, 20, 70, 45), a.Bounds)
            ' (1, 20) is on the left edge, so moving it 10 to the right moves the left side only:
            ' x 50, width 60, right side still at 110.
            a.Drag(New Point(1, 20), New Point(11, 20))
            Assert.Equal(New Rectangle(50, 20, 60, 45), a.Bounds)
            ' A 480 pixel move is stopped at the 300 wide client area, so x ends at 300 - 60 =
            ' 240.
            a.Drag(New Point(20, 20), New Point(500, 20))
            Assert.Equal(New Rectangle(240, 20, 60, 45), a.Bounds)
            b.Drag(New Point(20, 20), New Point(50, 30))
            ' b was excluded, so the same drag leaves it where it was.
            Assert.Equal(New Rectangle(100, 10, 50, 40), b.Bounds)
            ' The dictionary holds both controls of the container in order; a, never set by hand,
            ' is listed as True.
            Assert.Equal("a=True b=False", String.Join(" ", resizer.TargetControls.Select(Function(t) t.Key & "=" & t.Value)))
        End Using
    End Sub

    <Fact>
    Public Sub ControlDragResizer_DragsControlsOfAUserControl()
        Using form As New Form(), host As New UserControl With {.Size = New Size(200, 100)}, resizer As New ControlDragResizer()
            Dim a As New Handle With {.Name = "a", .Bounds = New Rectangle(10, 10, 50, 40)}
            host.Controls.Add(a)
            form.Controls.Add(host)
            ' The container can be a UserControl instead of a form; its child controls are dragged
            ' the same way.
            resizer.ContainerControl = host
            form.Show()
            a.Drag(New Point(20, 20), New Point(50, 30))
            Assert.Equal(New Rectangle(40, 20, 50, 40), a.Bounds)
        End Using
    End Sub

    <Fact>
    Public Sub DragResizeControlsEditor_ListsChoicesAndRecordsToggle()
        Using form As New Form(), resizer As New ControlDragResizer()
            form.Controls.AddRange({New Button With {.Name = "ok"}, New Label With {.Name = "caption"}})
            resizer.ContainerControl = form
            resizer.TargetControls("caption") = False
            ' The editor is handed the resizer's own dictionary, so a change in the editor shows
            ' up in the resizer.
            Using editor As New DragResizeControlsEditor With {.TargetControls = resizer.TargetControls}
                form.Show()
                form.Controls.Add(editor)
                editor.Show()
                Application.DoEvents()
                ' The editor builds one CheckBox per control, named after it and checked from its
                ' flag.
                Dim ok = DirectCast(editor.Controls.Find("ok", True).Single(), CheckBox)
                Dim caption = DirectCast(editor.Controls.Find("caption", True).Single(), CheckBox)
                Assert.True(ok.Checked)
                Assert.False(caption.Checked)
                ' Unchecking writes False straight into the shared dictionary.
                ok.Checked = False
                Assert.False(resizer.TargetControls("ok"))
            End Using
        End Using
    End Sub

End Class
