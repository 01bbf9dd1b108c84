' DataGridView cell and hosted editor for a scene-selection property row. The cell's Value is the
' PropertyViewVariable_SceneSelection itself. When editing starts, the grid creates the editor
' named by EditType and InitializeEditingControl hands it that variable. A value change in the
' editor marks the cell dirty and calls EndEdit, and ParseFormattedValue then returns the same
' variable object, so the committed value is the variable whose Item was already updated, not
' parsed text. The cell also repaints when the mouse moves onto another named action rectangle,
' and draws its text red when the item's status is not Ok.
Imports GARLERIX.NetTools
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Namespace SceneSelection

  Public Class PropertyViewSceneSelectionCell
    Inherits PropertyViewValueCell

    ''' <summary>
    ''' Set while an edit is open and cleared in DetachEditingControl, so it only refers to the
    ''' grid's current editor for this cell.
    ''' </summary>
    Private WithEvents m_EditingControl As PropertyViewSCeneSelectionEditingControl = Nothing

    ''' <summary>
    ''' Named hit areas inside the cell, in cell-relative coordinates as compared against the mouse
    ''' event's X and Y.
    ''' </summary>
    Protected Friend m_ActionRects As Dictionary(Of String, Rectangle)
    ''' <summary>
    ''' Key of the action rectangle under the mouse; the empty string is the "none" state that
    ''' OnMouseMove and OnMouseLeave reset to.
    ''' </summary>
    Protected Friend m_MouseOnActionsRects As String = ""
    Protected Friend m_MouseInside As Boolean = False

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
      MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
      ' The grid builds its editing control from EditType, so this cast matches the type created
      ' there.
      m_EditingControl = CType(DataGridView.EditingControl, PropertyViewSCeneSelectionEditingControl)

      Dim V = CType(Me.Value, PropertyViewVariable_SceneSelection)
      ' The editor's setter runs with its init flag raised, so handing over the variable does not
      ' fire ValueChanged and end the edit at once.
      m_EditingControl.PropertyViewVariable_SceneSelection = V
      Return
    End Sub

    Public Overrides Sub DetachEditingControl()
      ' The editor lets go of the variable before the base detaches it, so a reused editor keeps
      ' no stale reference.
      m_EditingControl.Detach()
      m_EditingControl = Nothing
      MyBase.DetachEditingControl()

      Return
    End Sub

    Public Overrides ReadOnly Property EditType() As System.Type
      Get
        Return GetType(PropertyViewSCeneSelectionEditingControl)
      End Get
    End Property

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
      ' The formatted text is ignored; the committed value is the same variable object the cell
      ' already holds.
      Return CType(Me.Value, PropertyViewVariable_SceneSelection)
    End Function

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
      Try
        If (Not m_ActionRects Is Nothing) Then
          For Each Kvp As KeyValuePair(Of String, Rectangle) In m_ActionRects
            ' Only the first rectangle that contains the point counts, and the cell is repainted
            ' only when the hovered key changes, e.g. moving within one rectangle causes no
            ' redraw.
            If (Kvp.Value.Contains(e.X, e.Y) = True) Then
              If (m_MouseOnActionsRects <> Kvp.Key) Then
                m_MouseOnActionsRects = Kvp.Key
                DataGridView.InvalidateCell(Me)
                DataGridView.Update()
              End If

              Return
            End If
          Next
          ' The point is in no rectangle, so a previous hover is cleared and drawn once.
          If (m_MouseOnActionsRects <> "") Then
            m_MouseOnActionsRects = ""
            DataGridView.InvalidateCell(Me)
            DataGridView.Update()
          End If
        End If
      Catch ex As Exception
      End Try

      Return
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
      Try
        ' Exceptions from the base click handling are swallowed so a fault in the grid's click
        ' path does not escape into the UI thread.
        MyBase.OnMouseClick(e)
      Catch ex As Exception
      End Try

      Return
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal rowIndex As Integer)
      Try
        m_MouseInside = True
        MyBase.OnMouseEnter(rowIndex)
      Catch ex As Exception
      End Try
      Return
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal rowIndex As Integer)
      Try
        m_MouseInside = False
        ' Leaving the cell drops any hover state and repaints right away, so no hover look is left
        ' behind.
        m_MouseOnActionsRects = ""
        DataGridView.InvalidateCell(Me)
        DataGridView.Update()
        MyBase.OnMouseLeave(rowIndex)
      Catch ex As Exception
      End Try

      Return
    End Sub

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics,
                                ByVal clipBounds As System.Drawing.Rectangle,
                                ByVal cellBounds As System.Drawing.Rectangle,
                                ByVal rowIndex As Integer,
                                ByVal cellState As System.Windows.Forms.DataGridViewElementStates,
                                ByVal value As Object,
                                ByVal formattedValue As Object,
                                ByVal errorText As String,
                                ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle,
                                ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle,
                                ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)

      Try
        ' A full paint is split into two passes so the text colour can be chosen between them;
        ' partial paints go straight to the base.
        If (paintParts = DataGridViewPaintParts.All) Then
          Dim rcEdit As Rectangle = Rectangle.Empty
          rcEdit = cellBounds

          ' First pass draws everything except the text.
          MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentForeground)

          Dim SWLVV As PropertyViewVariable_SceneSelection = CType(value, PropertyViewVariable_SceneSelection)
          If ((Not SWLVV Is Nothing) AndAlso (Not SWLVV.Item Is Nothing)) Then
            ' Any status other than Ok turns the text red. Ok, or no item, keeps the style
            ' colour.
            If (SWLVV.Item.Status <> ItemStatus_e.Ok) Then
              ' This changes the style object passed in for this paint call, which the second pass
              ' then uses.
              cellStyle.ForeColor = Color.Red
            End If
          End If

          ' Second pass draws only the text, clipped to the cell bounds.
          graphics.SetClip(rcEdit)
          MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, DataGridViewPaintParts.ContentForeground)
          graphics.ResetClip()
        Else
          MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        End If

      Catch ex As Exception
      End Try

      Return
    End Sub

  End Class

  ''' <summary>
  ''' Editor hosted by the grid for PropertyViewSceneSelectionCell; it joins PVEditSceneSelection to
  ''' the IDataGridViewEditingControl contract.
  ''' </summary>
  Public Class PropertyViewSCeneSelectionEditingControl
    Inherits PVEditSceneSelection
    Implements IDataGridViewEditingControl

    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
      Get
        ' The control's Text stands as the formatted value; ParseFormattedValue does not read it.
        Return MyBase.Text
      End Get
      Set(ByVal value As Object)
        If TypeOf value Is String Then
          MyBase.Text = CStr(value)
        End If
      End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
      Return MyBase.Text
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
      MyBase.Font = dataGridViewCellStyle.Font
      MyBase.ForeColor = dataGridViewCellStyle.ForeColor
      MyBase.BackColor = dataGridViewCellStyle.BackColor

      ' With no grid cell borders, the editor draws its own single border so its edges stay
      ' visible.
      If (Not dataGridViewControl Is Nothing) Then
        If (dataGridViewControl.CellBorderStyle = DataGridViewCellBorderStyle.None) Then
          MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        End If
      End If

      Return
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
      Get
        Return rowIndexNum
      End Get
      Set(ByVal value As Integer)
        rowIndexNum = value
      End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
      ' Navigation keys stay in the editor; other keys go to the editor only when the grid does
      ' not claim them.
      Select Case (key And Keys.KeyCode)
        Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
          Return True
        Case Else
          Return Not dataGridViewWantsInputKey
      End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
      Return
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
      Get
        ' The editor's bounds do not change with its value.
        Return False
      End Get
    End Property

    Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
      Get
        Return dataGridViewControl
      End Get
      Set(ByVal value As System.Windows.Forms.DataGridView)
        dataGridViewControl = value
      End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
      Get
        Return valueIsChanged
      End Get
      Set(ByVal value As Boolean)
        Me.valueIsChanged = value
      End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
      Get
        Return MyBase.Cursor
      End Get
    End Property

    ''' <summary>
    ''' No call to the base, so the init-flag guard and the ValueChanged event of
    ''' PVEditSceneSelection do not run here; each value change marks the cell dirty and commits at
    ''' once.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
      valueIsChanged = True
      EditingControlDataGridView.NotifyCurrentCellDirty(True)
      dataGridViewControl.EndEdit()
    End Sub

    Protected Overrides Sub StopEdit()
      ' Commits the edit when the base reports a selection change outside initialisation.
      dataGridViewControl.EndEdit()
    End Sub

  End Class

End Namespace
