' Adds a toolbar and an orientation cube on top of the base scene view. The constructor wires the
' toolbar's two buttons to ZoomFit and CubeSelector and connects the cube's face pick to
' OrientView. CubeSelector fits the hidden cube around the scene's bounding box and shows it. A
' face pick hides the cube, orients the views and zooms to fit. The base class also reaches
' CubeSelector, ZoomFit and DisableCubeSelector through keys and mouse clicks.
Option Explicit On
Option Strict On

Imports GARLERIX.AllaVo.Eagle_Toolkit
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
Imports GARLERIX.EagleAdapterModelGeom.SceneEngine_Toolkit.Types
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Enums

Namespace SceneEngine_Toolkit.SceneView
    Public Class SceneViewUI
        Inherits SceneView
        'All UI should be instanciated near here!

        Private ViewSelect As ViewSelector

        Protected ViewToolbar As New Toolbar

        Public Sub New()
            ViewToolbar.AddButton(New ToolbarButton(CType(ResourcesMgr.GetResourceObject(String.Format("VIEW_ZOOM_FIT_{0}", NetTools.NetToolsMgr.UIImageSizeToUse)), Image), False, AddressOf ZoomFit))
            ViewToolbar.AddButton(New ToolbarButton(CType(ResourcesMgr.GetResourceObject(String.Format("VIEW_SELECTOR_{0}", NetTools.NetToolsMgr.UIImageSizeToUse)), Image), False, AddressOf CubeSelector))
            ViewToolbar.Metadatas.Name = "VIEW_TOOLBAR"
            ' The cube starts inactive; CubeSelector is what sizes and shows it.
            ViewSelect = New ViewSelector(0.1, 0.02, True)
            ViewSelect.SelectedView = New ViewSelector.SelectedViewDelegate(AddressOf OrientView)
            ViewSelect.Active = False
            Scene.Add(ViewSelect, True)
            Scene.Add(ViewToolbar, False)
        End Sub


        ''' <summary>
        ''' Removes and re-adds both objects, selector before toolbar, and the toolbar now gets True
        ''' where the constructor passed False.
        ''' </summary>
        Public Sub ChangeOrder()
            Scene.Remove(ViewSelect, False)
            Scene.Remove(ViewToolbar, False)
            Scene.Add(ViewSelect, True)
            Scene.Add(ViewToolbar, True)
        End Sub
        Public Sub ZoomFit(sender As ClickActionComponent, Tag As String)
            ' The toolbar stays inactive while the box is recomputed and the views zoom, and is
            ' shown again afterwards.
            ViewToolbar.Active = False
            Scene.ComputeAABB()
            ZoomToFit()
            ViewToolbar.Active = True
        End Sub
        Private Sub ZoomToSelection(sender As ClickActionComponent, Tag As String)
            ViewSelect.Active = False
            OrientActiveView("FRONT")
        End Sub
        Public Sub CubeSelector(sender As ClickActionComponent, Tag As String)
            Dim vc As Eagle.SceneEngine.ViewComponent = ViewSelect.GetComponent(Of GARLERIX.Eagle.SceneEngine.ViewComponent)()
            vc.Enabled = False
            Scene.ComputeAABB()
            Dim box As TelvaBex.ELVENOBox = Scene.GetBox()
            vc.Enabled = True
            ViewSelect.Transform.Position = New Eagle.Vect((box.xmin + box.xmax), (box.ymin + box.ymax), (box.zmin + box.zmax)) / 2
            ' Example: a 4 by 2 by 3 box gives Maxi 4 and a scale of 1.2 * 4 / 0.1 = 48, where 0.1
            ' is the selector's first constructor argument.
            Dim Maxi As Double = Math.Max(Math.Max(box.Largeur, box.Profondeur), box.Hauteur)
            ViewSelect.Transform.Scale = CType(1.2 * Maxi / 0.1, Eagle.Vect)
            ViewSelect.Active = True
            ' The box is recomputed after the cube is shown, so the zoom that follows includes the
            ' cube.
            Scene.ComputeAABB()
            ZoomToFit()

        End Sub
        Public Sub DisableCubeSelector()
            ViewSelect.Active = False
        End Sub
        ''' <summary>
        ''' Called through the selector's delegate with the tag of the picked face.
        ''' </summary>
        Private Sub OrientView(Tag As String)
            ViewSelect.Active = False
            OrientActiveView(Tag)
            ZoomFit(Nothing, Nothing)
        End Sub

    End Class

End Namespace
