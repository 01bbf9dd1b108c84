Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Enums
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.SceneView
Imports AxELVENOVueLib

Public Class SceneViewAdapterTests

    ''' <summary>A view whose mouse input the test plays as the window system delivers it.</summary>
    Private Class PlayedView
        Inherits AxELVENOVue3D

        Public Sub Play(kind As String, button As MouseButtons, x As Integer, y As Integer)
            Dim e As New MouseEventArgs(button, 1, x, y, 0)
            If kind = "down" Then OnMouseDown(e) Else If kind = "up" Then OnMouseUp(e) Else OnMouseMove(e)
        End Sub

        Public ReadOnly Property Rotation As Double()
            Get
                Return CType(XFormView, Double()).Take(9).ToArray()
            End Get
        End Property
    End Class

    ''' <summary>A scene view that notes the input and the drawing that reach it.</summary>
    Private Class NotedSceneView
        Inherits SceneView

        Public ReadOnly Noted As New List(Of String)
        Public Draws As Integer

        Public Overrides Sub MouseDown(x As Double, y As Double, button As MouseButton_e)
            Noted.Add($"down {x} {y} {button}")
            MyBase.MouseDown(x, y, button)
        End Sub

        Public Overrides Sub MouseUp(x As Double, y As Double, button As MouseButton_e)
            Noted.Add($"up {x} {y} {button}")
            MyBase.MouseUp(x, y, button)
        End Sub

        Public Overrides Sub MouseMove(x As Double, y As Double, XForm As Double())
            Noted.Add($"move {x} {y}")
            MyBase.MouseMove(x, y, XForm)
        End Sub

        Public Overrides Sub Draw(ByRef XForm As Double())
            Draws += 1
            MyBase.Draw(XForm)
        End Sub
    End Class

    <Fact>
    Public Sub LinkSceneToView_DrawsForwardsMouseAndSendsViewCommands()
        Using form As New Form With {.ClientSize = New Size(200, 200)}
            Dim view As New PlayedView With {.Dock = DockStyle.Fill}, other As New PlayedView
            form.Controls.AddRange({view, other})
            form.Show()
            Dim scene As New NotedSceneView()
            Dim box As New Box(40, 40, 40, True)
            scene.Scene.Add(box, True)
            Dim handle As New SceneObject
            handle.CreateComponent(Of ViewScaledComponent)()
            scene.Scene.Add(handle, False)

            ' The adapter registers itself and asks for a repaint: the first draw sets the front view, fitted to the box.
            Assert.Null(scene.LinkSceneToView(view))
            Assert.Null(scene.LinkSceneToView(New Button()))
            Assert.Equal(1, scene.Draws)
            Assert.Equal(0.9 * 200 / 40, CType(view.XFormView, Double())(12), 9)
            ' A view-scaled object keeps its size in pixels.
            Assert.Equal(40 / (0.9 * 200), handle.Transform.Scale.x, 9)

            view.Play("move", MouseButtons.None, 100, 100)
            view.Play("down", MouseButtons.Right, 100, 100)
            view.Play("up", MouseButtons.Right, 100, 100)
            Assert.Equal({"move 100 100", "down 100 100 RIGHT", "up 100 100 RIGHT"}, scene.Noted)
            Assert.Same(box, scene.Scene.Hover.HoveredObject)
            Assert.NotNull(scene.ActiveView)

            ' From the top the mouse's ray looks down -Y; V+ turns the view about its horizontal axis.
            scene.OrientActiveView("TOP")
            view.Play("move", MouseButtons.None, 100, 100)
            Assert.Equal(New Vect(0, -1, 0), scene.Scene.Ray.direction)
            scene.OrientActiveView("V+")
            other.VueXZp(0.1)
            other.RotateH(45)
            Assert.Equal(other.Rotation, view.Rotation)

            ' A second box 100 to the right: the fit takes the scene box, 140 wide.
            Dim second As New Box(40, 40, 40, True)
            second.Transform.Position = New Vect(100, 0, 0)
            scene.Scene.Add(second, True)
            scene.ZoomToFit()
            Assert.Equal(0.9 * 200 / 140, CType(view.XFormView, Double())(12), 9)
            Dim draws = scene.Draws
            scene.RedrawAllViews()
            Assert.Equal(draws + 1, scene.Draws)

            ' Unlinked, the view neither draws the scene nor passes it the mouse.
            scene.UnlinkToView(view)
            view.Repaint()
            view.Play("move", MouseButtons.None, 50, 50)
            Assert.Equal(draws + 1, scene.Draws)
            scene.LinkSceneToView(view)
            scene.LinkSceneToView(other)
            scene.UnlinkToAllViews()
            draws = scene.Draws
            view.Repaint()
            view.Play("move", MouseButtons.None, 50, 50)
            Assert.Equal(draws, scene.Draws)
            Assert.Equal(4, scene.Noted.Count)
            ' With every view unlinked, the key commands have no view to act on.
            scene.ZoomToFit()
            scene.OrientActiveView("TOP")
        End Using
    End Sub

End Class
