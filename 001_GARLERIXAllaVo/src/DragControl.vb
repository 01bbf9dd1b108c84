' A component that holds a target control and three Boolean options, all defaulting to True, and
' looks up the form or user control being designed. When a site is assigned, the Site setter asks
' it for IDesignerHost. If the host's root component is a ContainerControl, it stores that in a
' private property. The container constructor runs the parameterless one first, then registers the
' component with the container if one was given.
Imports System.ComponentModel
Imports System.ComponentModel.Design

<ProvideProperty("AllaVo", GetType(Control))>
Public Class DragControl
  Inherits Component

#Region "Members"

  Private components As System.ComponentModel.IContainer

#End Region

#Region "Constructor"

  <System.Diagnostics.DebuggerNonUserCode()>
  Public Sub New(ByVal container As System.ComponentModel.IContainer)
    ' Chains to the parameterless constructor so InitializeComponent runs before registration.
    MyClass.New()
    ' VB is case-insensitive, so Container here is the parameter. The ?. skips registration when
    ' Nothing is passed.
    Container?.Add(Me)
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()>
  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

#End Region

#Region "Dispose"

  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The private components container is disposed only on explicit disposal. The Finally makes
    ' base disposal run even if that call throws.
    Try
      If disposing Then
        If Not Me.components Is Nothing Then
          Me.components.Dispose()
        End If
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

#End Region

#Region "Component Designer"

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()

    Me.components = New System.ComponentModel.Container()

  End Sub

#End Region

#Region "Private Properties"

  Private _TargetControl As Control
#End Region

#Region "Public Properties"

  Public Property TargetControl() As Control
    Get
      Return Me._TargetControl
    End Get
    Set(ByVal value As Control)
      Me._TargetControl = value
    End Set
  End Property

  ''' <summary>
  ''' Only the Site setter assigns this. It stays Nothing unless the component is sited where the
  ''' designer root is a ContainerControl.
  ''' </summary>
  Private _ContainerControl As ContainerControl = Nothing
  Private Property ContainerControl() As ContainerControl
    Get
      Return Me._ContainerControl
    End Get
    Set(ByVal value As ContainerControl)
      Me._ContainerControl = value
    End Set
  End Property

  ''' <summary>
  ''' Fixed, Vertical and Horizontal are plain stored flags with no validation or change
  ''' notification.
  ''' </summary>
  Private _Fixed As Boolean = True
  Public Property Fixed() As Boolean
    Get
      Return Me._Fixed
    End Get
    Set(ByVal value As Boolean)
      Me._Fixed = value
    End Set
  End Property

  Private _Vertical As Boolean = True
  Public Property Vertical() As Boolean
    Get
      Return Me._Vertical
    End Get
    Set(ByVal value As Boolean)
      Me._Vertical = value
    End Set
  End Property

  Private _Horizontal As Boolean = True
  Public Property Horizontal() As Boolean
    Get
      Return Me._Horizontal
    End Get
    Set(ByVal value As Boolean)
      Me._Horizontal = value
    End Set
  End Property

#End Region

#Region "Overridden Properties"

  Public Overrides Property Site() As System.ComponentModel.ISite
    Get
      Return MyBase.Site
    End Get
    Set(ByVal value As System.ComponentModel.ISite)
      Try
        ' The base site is set before the host lookup, so it is assigned even without a designer
        ' host. A Nothing site leaves ContainerControl unchanged rather than clearing it.
        MyBase.Site = value
        If (Not value Is Nothing) Then
          Dim designerHost As IDesignerHost = DirectCast(value.GetService(GetType(IDesignerHost)), IDesignerHost)
          If (Not designerHost Is Nothing) Then
            Dim component As System.ComponentModel.IComponent = designerHost.RootComponent
            If TypeOf component Is ContainerControl Then
              Me.ContainerControl = DirectCast(component, ContainerControl)
            End If
          End If
        End If
      Catch ex As Exception
      End Try
    End Set
  End Property

#End Region

End Class
