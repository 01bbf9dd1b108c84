' A WinForms user control that lists scene selection items, colors each entry by its status and
' takes part in SceneSelectionMgr as the active selector. A left click on the list toggles
' OnSelection, which tints the list, sets or clears SceneSelectionMgr.ActiveSelector and raises
' SelectionBoxChanged. Items are added by ID or as objects, and removed by ID or with the Delete
' key. The pExtendList handle resizes the control vertically by dragging. The brightness theme and
' image size, read from NetToolsMgr in the constructor, restyle the colors, the handle image and
' the column sizes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports GARLERIX.NetTools
Imports GARLERIX.NetTools.NetToolsMgr

Namespace SceneSelection
Public Class SceneSelectionCtrl
    Implements ISceneSelector

    ''' <summary>
    ''' Theme actually applied, with NotSet already resolved to the default; it starts as Unknown so
    ''' the first theme request differs from it and loads.
    ''' </summary>
    Private _CurrentInterfaceBrightness As NetToolsMgr.InterfaceBrightness_e = InterfaceBrightness_e.Unknown
    ''' <summary>
    ''' Requested theme; NotSet means follow NetToolsMgr.DefaultInterfaceBrightnessTheme.
    ''' </summary>
    Private _InterfaceBrightnessTheme As NetToolsMgr.InterfaceBrightness_e = InterfaceBrightness_e.NotSet

    <Category("Appearence"), Browsable(False), DefaultValue(GetType(NetToolsMgr.InterfaceBrightness_e), "DefaultInterfaceBrightness"), Description("Interface brightness theme.")>
    Public Property InterfaceBrightness As NetToolsMgr.InterfaceBrightness_e
        Get
            Return _CurrentInterfaceBrightness
        End Get
        Set(value As NetToolsMgr.InterfaceBrightness_e)
            Try
                ' Exits early only when the same explicit theme is requested again; a NotSet
                ' request always goes on, so a changed global default can still be picked up.
                If _InterfaceBrightnessTheme = value And Not (_InterfaceBrightnessTheme = InterfaceBrightness_e.NotSet) Then Exit Property
                _InterfaceBrightnessTheme = value
                ' Reloads unless the applied theme already equals the effective one (the default
                ' when NotSet, otherwise the requested theme); VB's And binds tighter than Or,
                ' giving two alternatives.
                If Not ((_InterfaceBrightnessTheme = InterfaceBrightness_e.NotSet) And (_CurrentInterfaceBrightness = NetToolsMgr.DefaultInterfaceBrightnessTheme) Or
                       (Not _InterfaceBrightnessTheme = InterfaceBrightness_e.NotSet) And (_CurrentInterfaceBrightness = _InterfaceBrightnessTheme)) Then
                    LoadInterfaceBrightness()
                    Me.Invalidate()
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property
    Private Sub LoadInterfaceBrightness()
        Try

            ' NotSet is resolved here and stored before the Unknown check, so the getter reports
            ' the resolved theme even when no colors are applied.
            Dim CurrentInterfaceBrightness As InterfaceBrightness_e = _InterfaceBrightnessTheme
            If (CurrentInterfaceBrightness = InterfaceBrightness_e.NotSet) Then CurrentInterfaceBrightness = DefaultInterfaceBrightnessTheme
            _CurrentInterfaceBrightness = CurrentInterfaceBrightness
            If CurrentInterfaceBrightness = InterfaceBrightness_e.Unknown Then Return
            Me.BackColor = GetInterfaceBrightnessThemeBackColor(CurrentInterfaceBrightness)
            Me.ForeColor = GetInterfaceBrightnessThemeForeColor(CurrentInterfaceBrightness)
        Catch ex As Exception

        End Try
    End Sub

    Private m_UIImageSizeToUse As UIImageSizeToUse_e = UIImageSizeToUse_e.None
    <Category("Appearence"), Browsable(False), DefaultValue(GetType(UIImageSizeToUse_e), "None"), Description("Interface Image Size."), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property UIImageSizeToUse() As UIImageSizeToUse_e
        Get
            Return m_UIImageSizeToUse
        End Get
        Set(ByVal NewVal As UIImageSizeToUse_e)
            If m_UIImageSizeToUse = NewVal Then Exit Property
            m_UIImageSizeToUse = NewVal
            LoadUIImageSizeToUse()
            Me.Invalidate()
        End Set
    End Property
    Friend Sub LoadUIImageSizeToUse()
        ' The enum is compared as a number; values below 20 leave the designer layout as it is.
        If m_UIImageSizeToUse < 20 Then Return
        Me.SuspendLayout()
        ' Example: 32 gives handle image 12, row height 16 and column width 2*32/3 ≈ 21.3; 40
        ' gives 16, 20 and ≈ 26.7; 24 gives 8, 12 and 16.
        Dim SizeToUse As Int16 = 8
        If m_UIImageSizeToUse >= 40 Then
            SizeToUse = 16
        ElseIf m_UIImageSizeToUse >= 32 Then
            SizeToUse = 12
        End If

        TableLayoutPanel1.RowStyles(1).Height = SizeToUse + 4
        ' The resource name is built from SizeToUse, so only the 8, 12 and 16 variants are ever
        ' requested.
        pExtendList.BackgroundImage = GetResourceObject(String.Format("swStyleBlueu_PNG_SPLIT_DRAG_CIRCLE_{0}_PNG", SizeToUse))
        TableLayoutPanel1.ColumnStyles(0).Width = 2 * m_UIImageSizeToUse / 3
        ' Layout is suspended so the row, image and column changes are applied in one layout pass.
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Goes through the setter; because the applied theme starts as Unknown, this normally
        ' performs the first theme load.
        InterfaceBrightness = NetToolsMgr.InterfaceBrightness_e.NotSet
        ' The setter skips the layout update when the global value equals the initial None.
        UIImageSizeToUse = NetToolsMgr.UIImageSizeToUse
        '   Positionne la valeur de la taille minimum du contrôle.
        Me.MinimumSize = New Size(0, lbSelection.ItemHeight + lbSelection.Margin.Top + lbSelection.Margin.Bottom + pSelectionBox.Padding.Top + pSelectionBox.Padding.Bottom)
        '   Ajoute tout code d'initialisation après l'appel InitializeComponent().

    End Sub

#Region "Events"

    ''' <summary>
    ''' Handlers receive only the sender; OnSelection tells them the new state.
    ''' </summary>
    Public Delegate Sub SelectionBoxChangeEventHandler(ByVal sender As Object)

    Public Event SelectionBoxChanged As SelectionBoxChangeEventHandler
    Public Event SelectedIndexChanged As System.EventHandler
    Public Event SelectedItemsDeleting As System.EventHandler

#End Region


    Private _SelectionColor As Color = System.Drawing.Color.Green
    Public Property SelectionColor() As Color
        Get
            Return _SelectionColor
        End Get
        Set(ByVal value As Color)
            _SelectionColor = value
            ' The setter pushes the color to the pColor swatch every time, even when the value is
            ' unchanged.
            pColor.BackColor = _SelectionColor
        End Set
    End Property

    Private Sub DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lbSelection.DrawItem
        Try
            ' Index is -1 when the list paints with no item to draw.
            If e.Index < 0 Then Exit Sub
            ' Every entry is expected to be a SceneSelectionItem; any failure is swallowed by the
            ' empty Catch and the entry stays unpainted.
            Dim item As SceneSelectionItem = lbSelection.Items(e.Index)
            Dim itemBackColor As Color = e.BackColor
            Dim itemForeColor As Color = e.ForeColor


            ' Ok keeps the system colors; Warning and Error replace both the background and the
            ' text color.
            Select Case item.Status
                Case ItemStatus_e.Ok
                    itemBackColor = e.BackColor
                    itemForeColor = e.ForeColor
                Case ItemStatus_e.Warning
                    itemBackColor = Color.PaleGoldenrod
                    itemForeColor = Color.DarkGoldenrod
                Case ItemStatus_e.Error
                    itemBackColor = Color.LightPink : itemForeColor = Color.DarkRed
            End Select

            ' Selection overrides only the background, so the warning or error text color stays on
            ' the highlight.
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                itemBackColor = System.Drawing.SystemColors.Highlight
            End If

            Using bbrush As New SolidBrush(itemBackColor)
                e.Graphics.FillRectangle(bbrush, e.Bounds)
            End Using
            Dim itemText As String = item.ToString()
            TextRenderer.DrawText(e.Graphics, itemText, e.Font, e.Bounds, itemForeColor, TextFormatFlags.VerticalCenter)
        Catch ex As Exception

        End Try
    End Sub

#Region "ISceneSelector"
    Public Sub ClearItems()
        lbSelection.Items.Clear()
    End Sub

    ''' <summary>
    ''' Items added by ID are always of the Faces selection type.
    ''' </summary>
    Public Sub AddItem(ByVal Idx As Integer, Optional ByVal status As ItemStatus_e = ItemStatus_e.Ok)
        Dim Itm As New SceneSelectionItem
        With Itm
            .SelectionType = SelectionType_e.Faces
            .Status = status
            .ID = Idx
        End With
        lbSelection.Items.Add(Itm)
    End Sub
    ''' <summary>
    ''' The status argument, Ok by default, overwrites whatever status the item already had.
    ''' </summary>
    Public Sub AddItem(ByVal item As SceneSelectionItem, Optional ByVal status As ItemStatus_e = ItemStatus_e.Ok)
        item.Status = status
        lbSelection.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Removes the first item whose ID matches; when no item matches, nothing changes.
    ''' </summary>
    Public Sub RemoveItem(ByVal Idx As Integer)
        If lbSelection.Items.Count = 0 Then Exit Sub
        Dim itmToRemove As SceneSelectionItem = Nothing
        For Each item As SceneSelectionItem In lbSelection.Items
            If item.ID = Idx Then
                itmToRemove = item
                Exit For
            Else
                itmToRemove = Nothing
            End If
        Next
        ' Removal happens after the loop, because changing the collection inside For Each would
        ' throw.
        If itmToRemove IsNot Nothing Then lbSelection.Items.Remove(itmToRemove)
    End Sub

    Private Sub lbSelection_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lbSelection.MouseDown
        Try
            ' When not selecting, any left click enters selection mode; when selecting, only a
            ' click on empty space (IndexFromPoint < 0) leaves it.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If OnSelection Then
                    If lbSelection.IndexFromPoint(e.Location) < 0 Then
                        OnSelection = False
                    End If
                Else
                    OnSelection = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private _OnSelection As Boolean = False
    Public Property OnSelection() As Boolean Implements ISceneSelector.OnSelection
        Get
            Return _OnSelection
        End Get
        Set(ByVal Val As Boolean)
            Try
                ' Same value exits, so list colors, manager updates and the event occur only on a
                ' real change.
                If _OnSelection = Val Then Exit Property
                _OnSelection = Val
                If _OnSelection Then
                    lbSelection.BackColor = System.Drawing.Color.FromArgb(255, 207, 228, 247)
                Else
                    lbSelection.BackColor = System.Drawing.Color.White
                    ' Leaving selection mode also clears the highlighted item.
                    lbSelection.SelectedItem = Nothing
                End If

                'envoi un message à notre gestionnaire si c'est moi le detenteur de la sélection
                If _OnSelection Then
                    ' The manager holds a single active selector; deselecting sets it to Nothing
                    ' instead of restoring a previous one.
                    SceneSelectionMgr.ActiveSelector = Me
                Else
                    SceneSelectionMgr.ActiveSelector = Nothing
                End If

                ' Reached only after a change, so SelectionBoxChanged fires once per toggle.
                If _OnSelection = Val Then RaiseEvent SelectionBoxChanged(Me)
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public ReadOnly Property SelectedItems() As List(Of SceneSelectionItem)
        Get
            ' Cast and ToList build a new list, so changing the returned list does not change the
            ' ListBox.
            Return lbSelection.SelectedItems.Cast(Of SceneSelectionItem).ToList
        End Get
    End Property

    Public ReadOnly Property Items() As List(Of SceneSelectionItem)
        Get
            Return lbSelection.Items.Cast(Of SceneSelectionItem).ToList
        End Get
    End Property
#End Region

    Private Sub lbSelection_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lbSelection.SelectedIndexChanged
        ' Re-raised with the control, not the inner list, as sender.
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    Private Sub pColor_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pColor.Paint
        Dim g As System.Drawing.Graphics = e.Graphics
        ' Draws only the top and left edges in grey, a one-pixel border on two sides of the
        ' swatch.
        Using borderPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromArgb(255, 180, 180, 180), 1)
            g.DrawLine(borderPen, 0, 0, pColor.Width, 0)
            g.DrawLine(borderPen, 0, 0, 0, pColor.Height)
        End Using
    End Sub

    ''' <summary>
    ''' Drag start state: control height, list height and cursor Y, all captured on mouse down.
    ''' </summary>
    Private m_PanelExtend_InitialCaptureHeight As Integer = 0
    Private m_PanelExtend_InitialCaptureLstHeight As Integer = 0
    Private m_PanelExtend_InitialCaptureY As Integer = 0
    Private Sub pExtendList_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pExtendList.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        m_PanelExtend_InitialCaptureHeight = Me.Height
        m_PanelExtend_InitialCaptureLstHeight = lbSelection.Height
        ' Screen coordinates keep the delta independent of where the handle ends up after each
        ' resize.
        m_PanelExtend_InitialCaptureY = Control.MousePosition.Y
        pExtendList.Capture = True
    End Sub

    Private Sub pExtendList_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pExtendList.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If pExtendList.Capture Then
            Dim delta As Integer = Control.MousePosition.Y - m_PanelExtend_InitialCaptureY
            ' Assumes the list grows by the same delta as the control. Example: list 100 high,
            ' ItemHeight 16, margins 3 and 3 give a smallest allowed delta of -78.
            If m_PanelExtend_InitialCaptureLstHeight + delta >= lbSelection.ItemHeight + lbSelection.Margin.Top + lbSelection.Margin.Bottom Then
                Me.Height = m_PanelExtend_InitialCaptureHeight + delta
            End If
        End If
    End Sub

    Private Sub pExtendList_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pExtendList.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        ' Releasing capture ends the drag, since MouseMove resizes only while Capture is set.
        pExtendList.Capture = False
    End Sub

    Private Sub lbSelection_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lbSelection.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Raised before removal so handlers still see the selection; they cannot stop the
            ' deletion.
            RaiseEvent SelectedItemsDeleting(Me, e)
            ' A snapshot is taken because removing items changes SelectedItems while it is
            ' enumerated.
            Dim delItms As List(Of SceneSelectionItem) = lbSelection.SelectedItems.Cast(Of SceneSelectionItem).ToList
            For Each delItm In delItms
                lbSelection.Items.Remove(delItm)
            Next
        End If

    End Sub

End Class
End Namespace
