Imports System.Drawing.Drawing2D
Imports GARLERIX.AllaVo
Imports GARLERIX.AllaVo.Controls
Imports GARLERIX.AllaVo.Renderers

' One X display for all tests: WinForms under Mono is not run from parallel threads.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ControlsTests

    ''' <summary>
    ''' Renders the control off screen through DrawToBitmap into a new bitmap of exactly its size,
    ''' so pixels can be sampled without showing it; the caller owns the bitmap and must dispose it.
    ''' </summary>
    Private Shared Function Draw(control As Control) As Bitmap
        Dim bmp As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(bmp, New Rectangle(Point.Empty, control.Size))
        Return bmp
    End Function

    <Fact>
    Public Sub GroupPanel_DrawsTitleAndCollapsesAndExpands()
        Using panel As New GroupPanel With {.Title = "Settings", .Size = New Size(200, 120)}
            Dim child As New Button()
            panel.Controls.Add(child)
            Dim states As New List(Of GroupPanel.PanelState)
            ' The handler only records each new state in order, so the list ends up holding
            ' exactly the transitions that were raised.
            AddHandler panel.StateChanged, Sub(s, st) states.Add(st)

            Using bmp = Draw(panel)
                ' Counts the columns x 8 to 87 that have at least one dark pixel (red below 128)
                ' in rows 2 to 17, the title strip; more than 10 such columns means title text was
                ' painted there.
                Dim textPixels = Enumerable.Range(8, 80).Count(Function(x) Enumerable.Range(2, 16).Any(Function(y) bmp.GetPixel(x, y).R < 128))
                Assert.True(textPixels > 10, "title text drawn")
            End Using

            ' Collapsing shrinks the panel to its title strip and hides its children; expanding
            ' brings back the 120 pixel height set at construction and shows them again.
            panel.State = GroupPanel.PanelState.Collapse
            Assert.Equal(panel.TitleHeight, panel.Height)
            Assert.False(child.Visible)
            panel.State = GroupPanel.PanelState.Expand
            Assert.Equal(120, panel.Height)
            Assert.True(child.Visible)
            ' Each assignment raised StateChanged once, so the joined list must be exactly the two
            ' changes in the order they were made.
            Assert.Equal("Collapse,Expand", String.Join(",", states))
        End Using
    End Sub

    ''' <summary>A group panel the test clicks with the pointer at a point of the panel.</summary>
    Private Class ClickedPanel
        Inherits GroupPanel
        ''' <summary>
        ''' OnClick carries no coordinates, so the click point is handed over through the cursor,
        ''' placed at the screen position of (x, y) before the click is raised.
        ''' </summary>
        Public Sub ClickAt(x As Integer, y As Integer)
            Cursor.Position = PointToScreen(New Point(x, y))
            OnClick(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub GroupPanel_ClicksToggleOnlyInTitleUnlessActionCancels()
        Using form As New Form(), panel As New ClickedPanel With {.Size = New Size(200, 120), .WithAction = True, .ActionImage = New Bitmap(16, 16)}
            form.Controls.Add(panel)
            form.Show()
            ' The panel is shown on a form and painted once before any click; the bitmap itself is
            ' thrown away at once.
            Draw(panel).Dispose()
            Dim cancel = True
            ' The lambda reads the local cancel each time ActionClicked fires, so changing cancel
            ' later changes what later clicks do.
            AddHandler panel.ActionClicked, Sub(s, e) e.Cancel = cancel

            ' (50, 60) is below the title strip, in the body, so the click leaves the state alone.
            panel.ClickAt(50, 60)
            Assert.Equal(GroupPanel.PanelState.Expand, panel.State)
            ' (168, 10) is in the title near the right edge, over the action image; with the event
            ' cancelled the panel does not toggle.
            panel.ClickAt(168, 10)
            Assert.Equal(GroupPanel.PanelState.Expand, panel.State)
            cancel = False
            ' The same point with cancel now False lets the click toggle the panel to Collapse.
            panel.ClickAt(168, 10)
            Assert.Equal(GroupPanel.PanelState.Collapse, panel.State)
            ' A title click away from the action image toggles with no event to cancel it.
            panel.ClickAt(50, 10)
            Assert.Equal(GroupPanel.PanelState.Expand, panel.State)

            ' A panel that may not expand collapses at once and stays collapsed; one that may not
            ' collapse expands again.
            panel.CanExpand = False
            ' Turning CanExpand off collapses the panel immediately, and later title clicks cannot
            ' reopen it.
            Assert.Equal(GroupPanel.PanelState.Collapse, panel.State)
            panel.ClickAt(50, 10)
            Assert.Equal(GroupPanel.PanelState.Collapse, panel.State)
            ' Turning CanCollapse off also turns CanExpand back on and restores the full 120 pixel
            ' height.
            panel.CanCollapse = False
            Assert.True(panel.CanExpand)
            Assert.Equal(120, panel.Height)
            panel.ClickAt(50, 10)
            Assert.Equal(GroupPanel.PanelState.Expand, panel.State)
        End Using
    End Sub

    <Fact>
    Public Sub GroupPanel_LongTitleStopsBeforeTheActionImage()
        Using panel As New GroupPanel With {.Title = New String("W"c, 40), .Size = New Size(200, 120), .WithAction = True, .ActionImage = New Bitmap(16, 16)}
            Using bmp = Draw(panel)
                ' Columns 160 to 179 of the title strip, where the action image sits, must hold no
                ' dark pixel: the 40 W title is cut short before reaching them.
                Assert.Equal(0, Enumerable.Range(160, 20).Count(Function(x) Enumerable.Range(2, 16).Any(Function(y) bmp.GetPixel(x, y).R < 128)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ShadowPanel_PaintsBodyAndShadow()
        Using panel As New ShadowPanel With {.Size = New Size(100, 80), .PanelColor = Color.Red, .ShadowColor = Color.Black,
                                             .ShadowStyle = ShadowPanel.ShadowStyles.Dropped, .ShadowDepth = 5}
            Dim painted = 0
            AddHandler panel.Paint, Sub(s, e) painted += 1
            Using bmp = Draw(panel)
                ' (50, 35) is well inside the body, so it must be the exact panel colour.
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(50, 35).ToArgb())
                ' (50, 74) lies in the bottom rows that the 5 pixel dropped shadow adds under the
                ' body; equal red and green with some alpha means a grey shadow tone.
                Dim shadow = bmp.GetPixel(50, 74)
                Assert.True(shadow.A > 0 AndAlso shadow.R = shadow.G, "grey shadow below the body")
            End Using
            ' DrawToBitmap raises Paint once, so the count checks that the drawing went through
            ' the normal Paint path a single time.
            Assert.Equal(1, painted)
        End Using
    End Sub

    <Fact>
    Public Sub RoundedRectangle_BuildsRoundedAndDroppedPaths()
        Dim rect As New Rectangle(0, 0, 100, 50)
        Using plain = RoundedRectangle.DrawRoundedRectanglePath(rect, 10), dropped = RoundedRectangle.DrawRoundedRectanglePath(rect, 10, True)
            ' The path's bounds are the whole rectangle; (1, 1) is cut off by the radius 10
            ' corner, while (50, 49) on the bottom edge is inside the plain path but not the
            ' dropped one.
            Assert.Equal(New RectangleF(0, 0, 100, 50), plain.GetBounds())
            Assert.True(plain.IsVisible(50, 25))
            Assert.False(plain.IsVisible(1, 1))
            Assert.True(plain.IsVisible(50, 49))
            Assert.False(dropped.IsVisible(50, 49))
        End Using
        Using bmp As New Bitmap(100, 50), g = Graphics.FromImage(bmp)
            g.SmoothingMode = SmoothingMode.None
            ' The fill returns a disposable object, disposed here at once, and must leave the
            ' caller's SmoothingMode as it found it.
            RoundedRectangle.DrawFilledRoundedRectangle(g, Brushes.Blue, rect, 10).Dispose()
            Assert.Equal(SmoothingMode.None, g.SmoothingMode)
            Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(50, 25).ToArgb())
            ' The corner pixel stays untouched, so it keeps the zero alpha of a new bitmap.
            Assert.Equal(0, bmp.GetPixel(0, 0).A)
        End Using
    End Sub

    <Fact>
    Public Sub PopupWindow_ShowsControlAsDropDown()
        Using form As New Form(), content As New ListBox With {.Size = New Size(120, 80)}
            form.Show()
            Using popup As New PopupWindow(content)
                ' The popup takes its size from the control it wraps.
                Assert.Equal(content.Size, popup.Size)
                popup.Show(form, New Point(10, 10))
                ' DoEvents pumps the pending window messages so the show has taken effect before
                ' visibility is checked.
                Application.DoEvents()
                Assert.True(popup.Visible)
                Assert.True(content.Visible)
                ' Showing the popup reparents the content into it.
                Assert.Same(popup, content.Parent)
                popup.Close()
                Assert.False(popup.Visible)
            End Using
        End Using
    End Sub

End Class
