Imports GARLERIX.AllaVo.SceneSelection

Public Class SceneSelectionTests

    Private Shared Function List(ctrl As SceneSelectionCtrl) As ListBox
        Return DirectCast(ctrl.Controls.Find("lbSelection", True).Single(), ListBox)
    End Function

    <Fact>
    Public Sub SceneSelectionCtrl_AddsShowsAndRemovesItemsWithStatus()
        Using form As New Form(), ctrl As New SceneSelectionCtrl()
            form.Controls.Add(ctrl)
            form.Show()
            ctrl.AddItem(12)
            ctrl.AddItem(New SceneSelectionItem With {.SelectionType = SelectionType_e.Edges, .ID = 3}, ItemStatus_e.Error)
            ctrl.AddItem(5, ItemStatus_e.Warning)
            Assert.Equal("Face 12 Ok|Edge 3 Error|Face 5 Warning", String.Join("|", ctrl.Items.Select(Function(i) i.ToString() & " " & i.Status.ToString())))

            Dim lb = List(ctrl)
            Using bmp As New Bitmap(lb.Width, lb.Height)
                lb.DrawToBitmap(bmp, New Rectangle(Point.Empty, lb.Size))
                Assert.Equal(Color.LightPink.ToArgb(), bmp.GetPixel(lb.Width - 10, 30).ToArgb())
                Assert.Equal(Color.PaleGoldenrod.ToArgb(), bmp.GetPixel(lb.Width - 10, 50).ToArgb())
            End Using

            ctrl.RemoveItem(12)
            Assert.Equal("Edge 3|Face 5", String.Join("|", ctrl.Items))
            lb.SelectedIndex = 1
            ' The Delete key as it reaches the list box.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lb, {New KeyEventArgs(Keys.Delete)})
            Assert.Equal("Edge 3", String.Join("|", ctrl.Items))
        End Using
    End Sub

    <Fact>
    Public Sub SceneSelectionMgr_KeepsOneSelectorActive()
        Using a As New SceneSelectionCtrl(), b As New SceneSelectionCtrl()
            a.OnSelection = True
            Assert.Same(a, SceneSelectionMgr.ActiveSelector)
            b.OnSelection = True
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
            grid.Rows(0).Cells(0) = variable.CreatePropertyViewValueCell()
            form.Controls.Add(grid)
            form.Show()
            Assert.Equal("Face 7", grid.Rows(0).Cells(0).FormattedValue)

            grid.CurrentCell = grid.Rows(0).Cells(0)
            Assert.True(grid.BeginEdit(False))
            Dim editor = Assert.IsType(Of PropertyViewSCeneSelectionEditingControl)(grid.EditingControl)
            Assert.Same(variable, editor.PropertyViewVariable_SceneSelection)
            grid.EndEdit()
            Assert.Null(editor.PropertyViewVariable_SceneSelection)
        End Using
    End Sub

End Class
