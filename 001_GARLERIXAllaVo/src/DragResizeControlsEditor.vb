' A drop-down panel for ticking which named entries in a string-to-Boolean dictionary are enabled.
' DragResizeControlsUIEditor creates it, hands it the dictionary and editor service, and shows it.
' When Shown fires, the panel builds one check box per entry, and each tick writes straight back
' into that same dictionary. The OK button closes the drop-down through the editor service, which
' must be set before display.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.Design

<System.ComponentModel.ToolboxItem(False)> 
<System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> 
<System.Diagnostics.DebuggerStepThrough()> 
Partial Public Class DragResizeControlsEditor
  Friend editorService As IWindowsFormsEditorService

  Public Sub New()
    InitializeComponent()
    ' Turning off TopLevel lets the form be hosted inside the drop-down like an ordinary control.
    MyBase.TopLevel = False
    Me.flpControls.BackColor = Me.BackColor
  End Sub

#Region "Specific Controls"

#Region "Properties"

  Private _TargetControls As New Dictionary(Of String, Boolean)
  Public Property TargetControls() As Dictionary(Of String, Boolean)
    Get
      Return Me._TargetControls
    End Get
    Set(ByVal value As Dictionary(Of String, Boolean))
      Me._TargetControls = value
    End Set
  End Property

#End Region
#Region "Methods"
  Private Sub OnShow(sender As Object, e As EventArgs) Handles Me.Shown
    Try
      Me.flpControls.Controls.Clear()
      ' ToList takes a snapshot because setting Checked below fires OnCheckedChanged. That handler
      ' writes to the dictionary, which would otherwise happen while it is being enumerated.
      For Each item As KeyValuePair(Of String, Boolean) In Me.TargetControls.ToList()
        Dim checkbox As New CheckBox()
        checkbox.Name = item.Key
        checkbox.Text = item.Key
        checkbox.Font = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Regular)
        checkbox.Dock = DockStyle.Top
        checkbox.BringToFront()
        ' The handler is attached before Checked is set, so entries that start ticked also get the
        ' bold font.
        AddHandler checkbox.CheckedChanged, AddressOf OnCheckedChanged
        checkbox.Checked = item.Value
        Me.flpControls.Controls.Add(checkbox)
      Next
    Catch ex As Exception

    End Try
  End Sub

  Private Sub OnCheckedChanged(sender As Object, e As EventArgs)
    Try
      Dim checkbox As CheckBox = DirectCast(sender, CheckBox)
      If checkbox.Checked Then
        ' Keyed by the check box text, which equals the dictionary key assigned in OnShow.
        Me.TargetControls(checkbox.Text) = True
        checkbox.Font = New Font(checkbox.Font, FontStyle.Bold)
      Else
        Me.TargetControls(checkbox.Text) = False
        checkbox.Font = New Font(checkbox.Font, FontStyle.Regular)
      End If
    Catch ex As Exception

    End Try
  End Sub

  Private Sub OnSelectDragResizeControl(sender As Object, e As EventArgs)
  End Sub

  Private Sub OnClickClose(sender As Object, e As EventArgs) Handles btnOkay.Click
    Me.editorService.CloseDropDown()
  End Sub
#End Region

#End Region


End Class
