' A type editor that opens DragResizeControlsEditor as a drop-down to edit a Dictionary(Of String,
' Boolean) in place.
Imports System.Windows.Forms.Design

<System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> 
<System.Diagnostics.DebuggerStepThrough()>
Friend Class DragResizeControlsUIEditor
  Inherits System.Drawing.Design.UITypeEditor

  Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
    Return System.Drawing.Design.UITypeEditorEditStyle.DropDown
  End Function

  Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
    Dim editorService As IWindowsFormsEditorService = DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
    ' Without an editor service, the value is returned untouched.
    If Not editorService Is Nothing Then
      Dim Editor As New DragResizeControlsEditor()
      ' TryCast gives Nothing for any value that is not this dictionary type.
      Editor.TargetControls = TryCast(value, Dictionary(Of String, Boolean))
      Editor.editorService = editorService
      ' DropDownControl blocks until the drop-down closes. The editor mutates the instance it was
      ' given, so the value read back is that same dictionary.
      editorService.DropDownControl(Editor)
      value = Editor.TargetControls
    End If
    Return value
  End Function

End Class
