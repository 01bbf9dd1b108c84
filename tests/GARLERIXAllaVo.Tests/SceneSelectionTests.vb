Imports GARLERIX.AllaVo
Imports GARLERIX.AllaVo.SceneSelection
Imports GARLERIX.NetTools

Public Class SceneSelectionTests

    Private Shared Function List(ctrl As SceneSelectionCtrl) As ListBox
        ' Searches nested controls by name; Single throws unless exactly one control has that
        ' name.
        Return DirectCast(ctrl.Controls.Find("lbSelection", True).Single(), ListBox)
    End Function

    <Fact>
    Public Sub SceneSelectionCtrl_AddsShowsAndRemovesItemsWithStatus()
        Using form As New Form(), ctrl As New SceneSelectionCtrl()
            form.Controls.Add(ctrl)
            form.Show()
            ' An ID alone adds a face with status Ok.
            ctrl.AddItem(12)
            ctrl.AddItem(New SceneSelectionItem With {.SelectionType = SelectionType_e.Edges, .ID = 3}, ItemStatus_e.Error)
            ctrl.AddItem(5, ItemStatus_e.Warning)
            ' Each item prints as its selection type in the singular, followed by its ID.
            Assert.Equal("Face 12 Ok|Edge 3 Error|Face 5 Warning", String.Join("|", ctrl.Items.Select(Function(i) i.ToString() & " " & i.Status.ToString())))

            Dim lb = List(ctrl)
            Using bmp As New Bitmap(lb.Width, lb.Height)
                lb.DrawToBitmap(bmp, New Rectangle(Point.Empty, lb.Size))
                ' The second and third rows, Error and Warning, are painted LightPink and
                ' PaleGoldenrod near their right edge.
                Assert.Equal(Color.LightPink.ToArgb(), bmp.GetPixel(lb.Width - 10, 30).ToArgb())
                Assert.Equal(Color.PaleGoldenrod.ToArgb(), bmp.GetPixel(lb.Width - 10, 50).ToArgb())
            End Using

            ' Removal is by ID, and the remaining items keep their order; printed on their own,
            ' they show no status.
            ctrl.RemoveItem(12)
            Assert.Equal("Edge 3|Face 5", String.Join("|", ctrl.Items))
            lb.SelectedIndex = 1
            ' Delete on the list box removes its selected item, here Face 5 at index 1.
            Raise(lb, "OnKeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal("Edge 3", String.Join("|", ctrl.Items))
        End Using
    End Sub

    ''' <summary>Raises a mouse or key event on a control as the user's action would.</summary>
    Private Shared Sub Raise(control As Control, handler As String, e As EventArgs)
        ' The handler name must be a non-public instance method of Control that takes one
        ' argument, such as OnKeyDown or OnMouseDown.
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e})
    End Sub

    <Fact>
    Public Sub SceneSelectionCtrl_PressSwitchesPickModeAndDeleteAnnouncesItself()
        Using ctrl As New SceneSelectionCtrl()
            ctrl.AddItem(1)
            ctrl.AddItem(2)
            Dim lb = List(ctrl)
            Dim press = Sub(y As Integer) Raise(lb, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 30, y, 0))
            ' A press at y 100, below both items, switches pick mode on and tints the list light
            ' blue.
            press(100)
            Assert.True(ctrl.OnSelection)
            Assert.Equal(Color.FromArgb(207, 228, 247).ToArgb(), lb.BackColor.ToArgb())
            ' A press on the first row, at y 5, leaves the mode unchanged.
            press(5)
            Assert.True(ctrl.OnSelection)
            press(100)
            Assert.False(ctrl.OnSelection)
            Assert.Equal(Color.White, lb.BackColor)

            Dim announced As String = Nothing
            ' The handler reads SelectedItems, so the event is raised before the selected items
            ' are removed.
            AddHandler ctrl.SelectedItemsDeleting, Sub(s, e) announced = String.Join("|", ctrl.SelectedItems)
            lb.SelectedIndex = 0
            Raise(lb, "OnKeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal("Face 1", announced)
            Assert.Equal("Face 2", String.Join("|", ctrl.Items))
        End Using
    End Sub

    <Fact>
    Public Sub SceneSelectionCtrl_ImageSizeTakesGripFromResources()
        Using ctrl As New SceneSelectionCtrl()
            Dim grip = ctrl.Controls.Find("pExtendList", True).Single()
            ' The default grip image is 8 by 8; the 40 x 40 setting swaps it for a 16 by 16 image.
            Assert.Equal(New Size(8, 8), grip.BackgroundImage.Size)
            ctrl.UIImageSizeToUse = NetToolsMgr.UIImageSizeToUse_e.Is40x40
            Assert.Equal(New Size(16, 16), grip.BackgroundImage.Size)
            ' An unknown resource name gives Nothing rather than an exception.
            Assert.Null(ResourcesMgr.GetResourceObject("NO_SUCH_IMAGE"))
        End Using
    End Sub

    <Fact>
    Public Sub SceneSelectionMgr_KeepsOneSelectorActive()
        Using a As New SceneSelectionCtrl(), b As New SceneSelectionCtrl()
            a.OnSelection = True
            ' The active selector is state held by the manager, not by either control; the test
            ' ends with it at Nothing so later tests start with none.
            Assert.Same(a, SceneSelectionMgr.ActiveSelector)
            b.OnSelection = True
            ' Activating b switches a off and makes b the active selector.
            Assert.False(a.OnSelection)
            Assert.Same(b, SceneSelectionMgr.ActiveSelector)
            b.OnSelection = False
            Assert.Null(SceneSelectionMgr.ActiveSelector)
        End Using
    End Sub

    <Fact>
    Public Sub PropertyViewVariable_GivesItsEditingControl()
        Dim item As New SceneSelectionItem With {.SelectionType = SelectionType_e.Faces, .ID = 7, .Status = ItemStatus_e.Warning}
        Using variable As New PropertyViewVariable_SceneSelection("Face", Nothing, item),
              form As New Form(), grid As New DataGridView With {.AllowUserToAddRows = False}
            grid.Columns.Add("Value", "Value")
            grid.Rows.Add()
            ' The variable builds the cell that shows and edits its item.
            grid.Rows(0).Cells(0) = variable.CreatePropertyViewValueCell()
            form.Controls.Add(grid)
            form.Show()
            Assert.Equal("Face 7", grid.Rows(0).Cells(0).FormattedValue)
            Dim cell = grid.GetCellDisplayRectangle(0, 0, False)
            ' Clearing the selection keeps the highlight from hiding the text colour.
            grid.ClearSelection()
            Using bmp As New Bitmap(grid.Width, grid.Height)
                grid.DrawToBitmap(bmp, New Rectangle(Point.Empty, grid.Size))
                Dim text = From x In Enumerable.Range(cell.Left, cell.Width) From y In Enumerable.Range(cell.Top, cell.Height) Select bmp.GetPixel(x, y)
                ' The Warning item's text is drawn in a red tone, with high red and low green.
                Assert.True(text.Any(Function(c) c.R > 200 AndAlso c.G < 80), "warning shown in red")
            End Using

            grid.CurrentCell = grid.Rows(0).Cells(0)
            Assert.True(grid.BeginEdit(False))
            Dim editor = Assert.IsType(Of PropertyViewSCeneSelectionEditingControl)(grid.EditingControl)
            ' While editing, the editor holds the variable whose item it edits; EndEdit releases
            ' it.
            Assert.Same(variable, editor.PropertyViewVariable_SceneSelection)
            grid.EndEdit()
            Assert.Null(editor.PropertyViewVariable_SceneSelection)
        End Using
    End Sub

End Class
