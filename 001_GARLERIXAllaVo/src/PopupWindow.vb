' Drop-down that shows an arbitrary control. The control is wrapped in a ToolStripControlHost, and
' the drop-down copies its minimum, maximum and current size.
Imports System.Windows.Forms

Public Class PopupWindow
    Inherits ToolStripDropDown
    Private _content As Control

    Private _host As ToolStripControlHost

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal content As Control)
        Me.AutoSize = False
        Me.DoubleBuffered = True
        Me.ResizeRedraw = True

        _content = content
        _host = New ToolStripControlHost(content)

        Me.MinimumSize = content.MinimumSize
        Me.MaximumSize = content.MaximumSize
        Me.Size = content.Size
        ' The content is pinned to the host's top-left corner.
        content.Location = Point.Empty

        Me.Items.Add(_host)
    End Sub

End Class
