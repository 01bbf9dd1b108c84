' Extension methods pause and resume a control's painting by sending the Win32 WM_SETREDRAW
' message to its window handle, so changes made in between are not painted step by step.
Imports System.Runtime.CompilerServices

Namespace Controls
Public Module Extensions
  Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Boolean, ByVal lParam As IntPtr) As Integer
  Private Const WM_SETREDRAW As Integer = 11

  <Extension()>
  Public Sub ResumeDrawing(ByVal Target As Control, ByVal Redraw As Boolean)
    ' Painting is switched back on first. The flag alone does not repaint, so the Refresh call is
    ' what shows changes made while painting was suspended.
    SendMessage(Target.Handle, WM_SETREDRAW, True, IntPtr.Zero)

    If Not Redraw Then Return
    Target.Refresh()
  End Sub

  <Extension()>
  Public Sub SuspendDrawing(ByVal Target As Control)
    SendMessage(Target.Handle, WM_SETREDRAW, False, IntPtr.Zero)
  End Sub

  <Extension()>
  Public Sub ResumeDrawing(ByVal Target As Control)
    ' Defaults to repainting immediately.
    Target.ResumeDrawing(True)
  End Sub

End Module
End Namespace
