Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.EagleAdapterModelGeom.SceneEngine_Toolkit.Types
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.SceneView
Imports AxELVENOVueLib

Public Class SceneViewUITests

    ''' <summary>A 300 x 200 view whose mouse and key input the test plays.</summary>
    Private Class PlayedView
        Inherits AxELVENOVue3D

        Public Sub Click(x As Double, y As Double)
            OnMouseMove(New MouseEventArgs(MouseButtons.None, 0, CInt(x), CInt(y), 0))
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, CInt(x), CInt(y), 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, CInt(x), CInt(y), 0))
        End Sub

        Public Sub Press(key As Keys)
            OnPreviewKeyDown(New PreviewKeyDownEventArgs(key))
        End Sub

        ''' <summary>The pixel where the model point shows.</summary>
        Public Function Pixel(p As Vect) As Point
            p.TransformFromXForm(CType(XFormView, Double()), True)
            Return New Point(CInt(p.x), CInt(p.y))
        End Function

        Public ReadOnly Property Scale As Double
            Get
                Return CType(XFormView, Double())(12)
            End Get
        End Property
    End Class

    Private Shared Function Shown(view As AxELVENOVue3D) As Form
        Dim form As New Form With {.ClientSize = New Size(300, 200)}
        view.Dock = DockStyle.Fill
        form.Controls.Add(view)
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub SceneViewUI_ToolbarAndKeysFitAndShowTheCube_CubeFaceOrientsTheView()
        Dim view As New PlayedView
        Using Shown(view)
            Dim ui As New SceneViewUI()
            ui.Scene.Add(New Box(100, 20, 20, True), True)
            ui.LinkSceneToView(view)
            Dim bar = ui.Scene.GetAllObjects().OfType(Of Toolbar)().Single()
            Dim cube = ui.Scene.GetAllObjects().OfType(Of ViewSelector)().Single()

            ' Two 24-pixel buttons: the bar, 48 wide, is centred, its box 24 high up to 10 pixels below the top.
            Assert.Equal(New Point(126, 34), bar.GetViewportPosition())
            Assert.Equal(New Point(126, 34), view.Pixel(bar.Transform.Position))

            ' The zoom-fit button fits a second box beside the first; once it is gone, F fits the first alone.
            Dim second As New Box(100, 20, 20, True)
            second.Transform.Position = New Vect(100, 0, 0)
            ui.Scene.Add(second, True)
            ui.RedrawAllViews()
            view.Click(126 + 12, 22)
            Assert.Equal(0.9 * 300 / 200, view.Scale, 9)
            ui.Scene.Remove(second, False)
            view.Press(Keys.F)
            Assert.Equal(0.9 * 300 / 100, view.Scale, 9)

            ' Space shows the cube at the middle of the scene box, 1.2 times its largest side.
            ui.Scene.ComputeAABB()
            Dim box = ui.Scene.GetBox()
            view.Press(Keys.Space)
            Assert.True(cube.Active)
            Assert.Equal(New Vect(box.xmin + box.xmax, box.ymin + box.ymax, box.zmin + box.zmax) / 2, cube.Transform.Position)
            Assert.Equal(1.2 * Math.Max(Math.Max(box.Largeur, box.Hauteur), box.Profondeur), 0.1 * cube.Transform.Scale.x, 9)

            ' Seen from the front right edge, a click right of the cube's middle picks its right face.
            ui.OrientActiveView("FRONT/RIGHT")
            Dim middle = view.Pixel(cube.Transform.Position)
            view.Click(middle.X + 0.7 * 0.05 * cube.Transform.Scale.x * view.Scale, middle.Y)
            Assert.False(cube.Active)
            Assert.Equal({0.0, 0, -1, 0, -1, 0, -1, 0, 0}, CType(view.XFormView, Double()).Take(9))
        End Using
    End Sub

    <Fact>
    Public Sub SceneViewUI_ZoomFitButtonOverABodyOnScreen_TakesTheClick()
        Dim view As New PlayedView
        Using Shown(view)
            Dim ui As New SceneViewUI()
            ui.Scene.Add(New Box(100, 100, 100, True), True)
            ui.LinkSceneToView(view)
            Dim small As New Box(10, 10, 10, True)
            small.Transform.Position = New Vect(200, 0, 0)
            ui.Scene.Add(small, True)
            ui.RedrawAllViews()

            view.Click(126 + 12, 22)
            Assert.Equal(0.9 * 300 / 255, view.Scale, 9)
        End Using
    End Sub

    <Fact>
    Public Sub CornerButtonAndViewportPlacedObject_TakeTheirPlaceFromTheViewport()
        Dim view As New PlayedView
        Using Shown(view)
            Dim scene As New SceneView()
            Dim image As New Bitmap(16, 16)
            Dim corner As New CornerButton(image, image, image)
            Dim marker As New SceneObject
            marker.CreateCollider(Of BoxCollider)().AABB = New AxisAlignBox(0, 0, 0, 30, 10, 0)
            Dim placed = marker.CreateComponent(Of ViewPortPositionnedComponent)()
            placed.VerticalAlignment = ViewPortPositionnedComponent.Alignment_e.Bottom
            scene.Scene.Add(corner, False)
            scene.Scene.Add(marker, False)
            scene.Scene.Add(New Box(40, 40, 40, True), True)
            scene.LinkSceneToView(view)

            ' The corner button keeps 20 pixels from the right and top edges; the marker is centred 10 from the bottom.
            Assert.Equal(New Point(300 - 16 - 20, 16 + 20), corner.GetComponent(Of ViewPortPositionnedComponent)().ViewportPosition)
            Assert.Equal(New Point(135, 200 - 10 - 10), placed.ViewportPosition)
            Assert.Equal(New Point(135, 180), view.Pixel(marker.Transform.Position))
            ' Placed left, the marker's left edge keeps 10 from the left edge.
            placed.HorizontalAlignment = ViewPortPositionnedComponent.Alignment_e.Left
            scene.RedrawAllViews()
            Assert.Equal(New Point(10, 180), placed.ViewportPosition)
        End Using
    End Sub

End Class
