' Progress bar that clears its window theme as soon as its handle exists, so it no longer draws
' with the themed visual style.
Imports System.Runtime.InteropServices

Public Class ProgressBarColor
    Inherits ProgressBar

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub


    <DllImport("uxtheme", EntryPoint:="SetWindowTheme", ExactSpelling:=True, CharSet:=CharSet.Unicode)> _
    Public Shared Function SetWindowTheme(hWnd As IntPtr, _
       pszSubAppName As String, _
       pszSubIdList As String) As Integer
    End Function

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        ' This runs before the base handler, so the theme is removed before anything else reacts
        ' to the new handle.
        SetWindowTheme(Me.Handle, "", "")
        MyBase.OnHandleCreated(e)
    End Sub
End Class
