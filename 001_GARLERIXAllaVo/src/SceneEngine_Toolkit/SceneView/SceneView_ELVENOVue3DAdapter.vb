' Connects a SceneView to an AxELVENOVue3D control. The adapter registers itself with the control
' as an IGLDraw object and forwards the control's mouse, key and resize events to the SceneView.
' It also answers the control's draw and box callbacks from the scene. Each forwarded event first
' makes this adapter the SceneView's active view, so the SceneView knows which control raised it.
' Orient turns toolbar keys into camera moves on the control. Unlink or Dispose removes the
' registration and handlers and clears both references.
Imports System.Windows.Forms

Imports GARLERIX.MGEOMNetTools

Imports TelvaBex

Namespace SceneEngine_Toolkit.SceneView

    Public Class SceneView_ELVENOVue3DAdapter
        Implements IViewAdapter
        Implements TelvaBex.IGLDraw
        Implements IDisposable

        ''' <summary>
        ''' Declared WithEvents, but its handlers are wired with AddHandler in AttachEventHandlers
        ''' rather than Handles clauses.
        ''' </summary>
        Private WithEvents m_View As AxELVENOVueLib.AxELVENOVue3D
        Protected m_SceneView As SceneView = Nothing

#Region "IViewAdapter"

        ''' <summary>
        ''' Any exception during setup is swallowed, so construction never throws.
        ''' AttachEventHandlers reports its own failure only through a return value that is ignored
        ''' here.
        ''' </summary>
        Public Sub New(ByRef sceneview As SceneView, ByRef view As AxELVENOVueLib.AxELVENOVue3D)

            Try
                m_SceneView = sceneview
                m_View = view
                AttachEventHandlers()

            Catch ex As Exception

            End Try

        End Sub

        Public Sub Unlink() Implements IViewAdapter.Unlink

            Dispose()

        End Sub

        ''' <summary>
        ''' The control's button code is cast straight to MouseButton_e, so its codes must match
        ''' that enum: 0 left, 1 right, 2 middle.
        ''' </summary>
        Public Sub MouseDown(sender As Object, e As AxELVENOVueLib._IEFIVue3DEvents_MouseDownEvent)

            m_SceneView.ActiveView = Me
            m_SceneView.MouseDown(e.x, e.y, CType(e.button, Enums.MouseButton_e))

        End Sub

        Public Sub MouseUp(sender As Object, e As AxELVENOVueLib._IEFIVue3DEvents_MouseUpEvent)

            m_SceneView.ActiveView = Me
            m_SceneView.MouseUp(e.x, e.y, CType(e.button, Enums.MouseButton_e))

        End Sub

        ''' <summary>
        ''' Unlike MouseDown and MouseUp, which pass the button, this passes the inverse of the
        ''' control's current view transform with each pointer move.
        ''' </summary>
        Public Sub MouseMove(sender As Object, e As AxELVENOVueLib._IEFIVue3DEvents_MouseMoveEvent)

            m_SceneView.ActiveView = Me
            m_SceneView.MouseMove(e.x, e.y, MGEOMGlobals.InverseXForm(CType(m_View.XFormView, Double())))

        End Sub

        Public Sub KeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs)

            m_SceneView.ActiveView = Me
            m_SceneView.KeyDown(e.KeyValue)

        End Sub

        ''' <summary>
        ''' Only flags the scene's viewport as changed; no repaint is requested here.
        ''' </summary>
        Public Sub Resizing(sender As System.Object, e As System.EventArgs)

            m_SceneView.ActiveView = Me
            m_SceneView.Scene.ViewPortChanged = True

        End Sub

        ''' <summary>
        ''' A control with no view transform yet is first updated and initialised, using the same
        ''' 0.1 argument as the other calls.
        ''' </summary>
        Public Sub Orient(key As String) Implements IViewAdapter.Orient

            If m_View.XFormView Is Nothing Then

                m_View.UpdateParams()
                m_View.initView(0.1)

            End If

            ' Keys from "FRONT" to "BOTTOM/BACK/RIGHT" map in order to facet indices 0–25: 0–5 are
            ' single faces, 6–17 are two-face pairs and 18–25 are three-face triples. For example,
            ' "BACK/LEFT" gives 12. Unknown keys match no case and do nothing.
            Select Case key

                Case "FRONT"

                    m_View.ViewCubeFacet(0, 0.1)

                Case "BACK"

                    m_View.ViewCubeFacet(1, 0.1)

                Case "TOP"

                    m_View.ViewCubeFacet(2, 0.1)

                Case "BOTTOM"

                    m_View.ViewCubeFacet(3, 0.1)

                Case "LEFT"

                    m_View.ViewCubeFacet(4, 0.1)

                Case "RIGHT"

                    m_View.ViewCubeFacet(5, 0.1)

                Case "FRONT/TOP"

                    m_View.ViewCubeFacet(6, 0.1)

                Case "FRONT/BOTTOM"

                    m_View.ViewCubeFacet(7, 0.1)

                Case "BACK/TOP"

                    m_View.ViewCubeFacet(8, 0.1)

                Case "BACK/BOTTOM"

                    m_View.ViewCubeFacet(9, 0.1)

                Case "FRONT/LEFT"

                    m_View.ViewCubeFacet(10, 0.1)

                Case "FRONT/RIGHT"

                    m_View.ViewCubeFacet(11, 0.1)

                Case "BACK/LEFT"

                    m_View.ViewCubeFacet(12, 0.1)

                Case "BACK/RIGHT"

                    m_View.ViewCubeFacet(13, 0.1)

                Case "LEFT/TOP"

                    m_View.ViewCubeFacet(14, 0.1)

                Case "RIGHT/TOP"

                    m_View.ViewCubeFacet(15, 0.1)

                Case "LEFT/BOTTOM"

                    m_View.ViewCubeFacet(16, 0.1)

                Case "RIGHT/BOTTOM"

                    m_View.ViewCubeFacet(17, 0.1)

                Case "TOP/FRONT/LEFT"

                    m_View.ViewCubeFacet(18, 0.1)

                Case "TOP/FRONT/RIGHT"

                    m_View.ViewCubeFacet(19, 0.1)

                Case "BOTTOM/FRONT/LEFT"

                    m_View.ViewCubeFacet(20, 0.1)

                Case "BOTTOM/FRONT/RIGHT"

                    m_View.ViewCubeFacet(21, 0.1)

                Case "TOP/BACK/LEFT"

                    m_View.ViewCubeFacet(22, 0.1)

                Case "TOP/BACK/RIGHT"

                    m_View.ViewCubeFacet(23, 0.1)

                Case "BOTTOM/BACK/LEFT"

                    m_View.ViewCubeFacet(24, 0.1)

                Case "BOTTOM/BACK/RIGHT"

                    m_View.ViewCubeFacet(25, 0.1)

                ' ISO calls VueXZp first, then RotateH by -45 and RotateV by 45.
                Case "ISO"

                    m_View.VueXZp(0.1)
                    m_View.RotateH(-45)
                    m_View.RotateV(45)

                ' The H keys call RotateV and the V keys call RotateH, each by ±45; the A keys
                ' call RotateA.
                Case "H+"

                    m_View.RotateV(45)

                Case "H-"

                    m_View.RotateV(-45)

                Case "V+"

                    m_View.RotateH(45)

                Case "V-"

                    m_View.RotateH(-45)

                Case "A+"

                    m_View.RotateA(45)

                Case "A-"

                    m_View.RotateA(-45)

            End Select

        End Sub

        ''' <summary>
        ''' Refreshes the control's parameters, then calls ZoomTotal with 0.1.
        ''' </summary>
        Public Sub ZoomToFit() Implements IViewAdapter.ZoomToFit

            m_View.UpdateParams()
            m_View.ZoomTotal(0.1)

        End Sub

        ''' <summary>
        ''' Adds this adapter to the control as an IGLDraw, repaints, then subscribes five handlers.
        ''' The key and resize events come from the WinForms Control, hence the casts. If any step
        ''' throws, it returns False and leaves the earlier steps in place.
        ''' </summary>
        Protected Function AttachEventHandlers() As Boolean

            Try
                m_View.Add(Me, 0)
                m_View.Repaint()

                AddHandler m_View.MouseDownEvent, AddressOf MouseDown
                AddHandler m_View.MouseUpEvent, AddressOf MouseUp
                AddHandler m_View.MouseMoveEvent, AddressOf MouseMove
                AddHandler CType(m_View, Control).PreviewKeyDown, AddressOf KeyDown
                AddHandler CType(m_View, Control).ClientSizeChanged, AddressOf Resizing

                Return True

            Catch ex As Exception

                Return False

            End Try

        End Function

        ''' <summary>
        ''' Mirrors AttachEventHandlers, removing the adapter from the control first. A throw skips
        ''' the remaining removals and returns False.
        ''' </summary>
        Protected Function DetachEventHandlers() As Boolean

            Try
                m_View.Remove(Me)

                RemoveHandler m_View.MouseDownEvent, AddressOf MouseDown
                RemoveHandler m_View.MouseUpEvent, AddressOf MouseUp
                RemoveHandler m_View.MouseMoveEvent, AddressOf MouseMove
                RemoveHandler CType(m_View, Control).PreviewKeyDown, AddressOf KeyDown
                RemoveHandler CType(m_View, Control).ClientSizeChanged, AddressOf Resizing

                Return True

            Catch ex As Exception

                Return False

            End Try

        End Function

#End Region

#Region "IGLDraw"

        ''' <summary>
        ''' This IGLDraw callback refreshes parameters and creates a view transform if one is
        ''' missing. Only when a transform then exists does it pass the inverse to SceneView.Draw.
        ''' </summary>
        Public Sub Draw(mode As Integer) Implements IGLDraw.Draw

            m_View.UpdateParams()

            If m_View.XFormView Is Nothing Then

                m_View.initView(0.1)

            End If

            If Not m_View.XFormView Is Nothing Then

                m_SceneView.Draw(MGEOMGlobals.InverseXForm(CType(m_View.XFormView, Double())))

            End If

        End Sub

        Public Sub Draw2D(mode As Integer) Implements IGLDraw.Draw2D

        End Sub

        Public Function getRect() As ELVENORect Implements IGLDraw.getRect

            m_View.LastView()

        End Function

        ''' <summary>
        ''' A scene box with zero height, width and depth is replaced by a ±0.01 box, 0.02 on each
        ''' side, so an empty scene still gives the control a non-flat extent.
        ''' </summary>
        Public Function getBox() As ELVENOBox Implements IGLDraw.getBox

            Dim l_Box As ELVENOBox = m_SceneView.Scene.GetBox

            If l_Box.Hauteur = 0 And l_Box.Largeur = 0 And l_Box.Profondeur = 0 Then

                l_Box = (New MGEOMNetTools.Box(-0.01, 0.01, -0.01, 0.01, -0.01, 0.01)).ELVENOBox

            End If

            Return l_Box

        End Function

        Public Sub DistanceDroiteDraw3D(Droite As Object, ByRef DistanceProjetee As Double, ByRef Elevation As Double) Implements IGLDraw.DistanceDroiteDraw3D

        End Sub

#End Region

#Region "IDisposable"

        ''' <summary>
        ''' Set after the first Dispose, so repeated Unlink or Dispose calls detach only once.
        ''' </summary>
        Private disposedValue As Boolean

        ''' <summary>
        ''' The disposing flag is never read; detaching and clearing both references happen on the
        ''' first call whatever its value.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)

            If Not Me.disposedValue Then

                DetachEventHandlers()
                m_View = Nothing
                m_SceneView = Nothing

                disposedValue = True

            End If

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            Dispose(True)
            System.GC.SuppressFinalize(Me)

        End Sub

#End Region

        ''' <summary>
        ''' Must be called before Unlink, which sets m_View to Nothing.
        ''' </summary>
        Public Sub Redraw() Implements IViewAdapter.Redraw
            m_View.Repaint()
        End Sub

    End Class

End Namespace
