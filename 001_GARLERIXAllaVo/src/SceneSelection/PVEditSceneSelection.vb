' Base user control for editing a scene-selection property. It holds the
' PropertyViewVariable_SceneSelection being edited and passes selection checking and change
' notices to it. m_FlagInit is raised while the variable reference is set or cleared, so
' OnValueChanged stays silent and SWLL_OnSelectionChanged skips StopEdit during those swaps.
' Derived classes override OnValueChanged and StopEdit to reach the grid.
Imports System.Windows.Forms
Namespace SceneSelection
  Public Class PVEditSceneSelection
    Inherits UserControl
    Public m_PVVSWL As PropertyViewVariable_SceneSelection = Nothing

    Private m_FlagInit As Boolean = False

    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ValueChanged As ValueChangedEventHandler
    Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
      ' Swaps of m_PVVSWL run with the flag set, so no ValueChanged is raised for them.
      If (m_FlagInit = True) Then Return
      RaiseEvent ValueChanged(Me, e)
      Return
    End Sub

    Public Sub New()
      InitializeComponent()
      Return
    End Sub

    Private Sub PVEditSWLinker_FontChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
      Return
    End Sub

    Public Property PropertyViewVariable_SceneSelection() As PropertyViewVariable_SceneSelection
      Get
        Return Me.m_PVVSWL
      End Get
      Set(ByVal value As PropertyViewVariable_SceneSelection)
        Try

          m_FlagInit = True
          Me.m_PVVSWL = value

          m_FlagInit = False
        Catch ex As Exception
          m_FlagInit = False
        End Try
        Return
      End Set
    End Property

    Protected Overridable Sub StopEdit()

    End Sub

    Private Sub SWLL_OnSelectionChanged(sender As Object, e As SceneSelectionLabelEventArgs)
      If (m_FlagInit = True) Then Return
      StopEdit()
      Return
    End Sub

    ''' <summary>
    ''' The variable raises its SelectionChanged event and takes e.Item as its Item unless a handler
    ''' sets e.Cancel.
    ''' </summary>
    Private Sub SWLL_SelectionChanged(sender As Object, e As SceneSelectionLabelEventArgs)
      m_PVVSWL.On_SelectionChanged(e)
      If (e.Cancel = True) Then Return
      Return
    End Sub

    ''' <summary>
    ''' The reference is dropped under the flag, then OnValueChanged runs with the flag lowered, so
    ''' this notice does go out.
    ''' </summary>
    Private Sub SWLL_SelectionChangedPostNotify(sender As Object, e As EventArgs)
      m_FlagInit = True
      m_PVVSWL = Nothing
      m_FlagInit = False
      OnValueChanged(Nothing)
      Return
    End Sub

    Private Sub SWLL_SelectionChecking(sender As Object, e As SceneSelectionLabelEventArgs)
      m_PVVSWL.On_SelectionChecking(e)
      Return
    End Sub

    Friend Sub Detach()
      m_FlagInit = True
      m_PVVSWL = Nothing
      m_FlagInit = False
      Return
    End Sub

  End Class
End Namespace
