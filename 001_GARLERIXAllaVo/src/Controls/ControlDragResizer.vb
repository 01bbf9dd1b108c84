' Gives a form or user control a list of its child controls to move or resize at runtime, set from
' the designer. When the component is sited in a designer, the host's root component becomes
' ContainerControl, and the component hooks that container's Load, ControlAdded and ControlRemoved
' events. TargetControls maps each child's Name to a flag, and reading it merges in every direct
' child not yet listed as targeted. On Load, each flagged child that the container still holds by
' that name is passed to Helpers.DragResizeManager.BeginAction together with the container.
' Failures in these steps are swallowed, so the previous state stays in place.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Namespace Controls
''' <summary>
''' Provides support for dragging and resizing of controls at runtime.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.FlowLayoutPanel))>
<Category("AllaVo")>
<DefaultProperty("TargetControls")>
<Description("Provides support for dragging and resizing of controls at runtime.")>
<ProvideProperty("AllaVo", GetType(Control))>
Public Class ControlDragResizer
    Inherits Component

#Region "Variabili membro"

    ''' <summary>
    ''' Holds child components that Dispose disposes along with this one; InitializeComponent
    ''' creates it empty.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Private _containerControl As ContainerControl = Nothing
    ''' <summary>
    ''' Keys are control Name values, and each value says whether that child is acted on at Load;
    ''' the TargetControls setter can replace this instance.
    ''' </summary>
    Private _targetControls As New Dictionary(Of String, Boolean)

#End Region

#Region "Costruttori"

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's parameterless constructor, so components exists before Add
        ' sites the component; siting runs the Site setter, which may pick up the container.
        MyClass.New()

        If container IsNot Nothing Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even when disposing the child components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

#Region "Proprietà"

    ''' <summary>
    ''' Sets a value indicating whether the component is enabled.
    ''' </summary>
    ''' <returns></returns>
    <Category("AllaVo Properties")>
    <Description("Sets a value indicating whether the component is enabled.")>
    Public Property Enabled() As Boolean

    ''' <summary>
    ''' Sets the action to be performed on the targeted controls.
    ''' </summary>
    ''' <returns></returns>
    <Category("AllaVo Properties")>
    <Description("Sets the action to be performed on the targeted controls.")>
    Public Overridable Property ControlAction() As ControlActions

    ''' <summary>
    ''' Sets the controls to be dragged or resized at runtime.
    ''' </summary>
    ''' <returns></returns>
    <Category("AllaVo Properties")>
    <Description("Sets the controls to be dragged or resized at runtime.")>
    <Editor(GetType(DragResizeControlsUIEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Overridable Property TargetControls() As Dictionary(Of String, Boolean)
        Get
            ' Only direct children are merged: a new name enters as True, a name already present
            ' keeps its flag, and names of removed children stay. Example: children btnA and lblB
            ' with stored {btnA: False} give {btnA: False, lblB: True}. With no container the loop
            ' throws, the Catch absorbs it, and the dictionary is returned unchanged.
            Try
                UpdateContainer()
                For Each control As Control In ContainerControl.Controls
                    Dim isTargeted As Boolean = True
                    If _targetControls.ContainsKey(control.Name) Then
                        isTargeted = _targetControls(control.Name)
                    End If
                    _targetControls(control.Name) = isTargeted
                Next
            Catch ex As Exception
                'do nothing
            End Try

            Return _targetControls
        End Get
        Set(ByVal value As Dictionary(Of String, Boolean))
            If value IsNot _targetControls Then _targetControls.Clear()
            Try
                UpdateContainer()
            Catch ex As Exception
                'do nothing
            End Try
            ' Stores the caller's instance itself; the Clear above acts only on a previous,
            ' different dictionary.
            _targetControls = value
        End Set
    End Property

    <Browsable(False)>
    Public Overridable Property MouseInLeftEdge() As Boolean

    <Browsable(False)>
    Public Overridable Property MouseInRightEdge() As Boolean

    <Browsable(False)>
    Public Overridable Property MouseInTopEdge() As Boolean

    <Browsable(False)>
    Public Overridable Property MouseInBottomEdge() As Boolean

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Overridable Property ContainerControl() As ContainerControl
        Get
            Return _containerControl
        End Get
        Set(ByVal value As ContainerControl)
            Try
                ' Returning early for the same container keeps the handlers from being attached
                ' twice, which would otherwise make Load call OnLoad twice.
                If value Is _containerControl Then
                    Return
                End If
                _containerControl = value
                ' A form or a user control starts the targeted controls when it loads.
                If TypeOf value Is System.Windows.Forms.Form Then AddHandler CType(value, System.Windows.Forms.Form).Load, AddressOf OnLoad
                If TypeOf value Is UserControl Then AddHandler CType(value, UserControl).Load, AddressOf OnLoad
                ' Both child-change handlers re-run UpdateContainer, which keeps the container
                ' tied to the current designer root.
                AddHandler value.ControlAdded, AddressOf OnControlAdded
                AddHandler value.ControlRemoved, AddressOf OnControlRemoved
            Catch ex As Exception
                'do nothing
            End Try
        End Set
    End Property

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Overrides Property Site() As System.ComponentModel.ISite
        Get
            Return MyBase.Site
        End Get
        Set(ByVal value As System.ComponentModel.ISite)
            Try
                MyBase.Site = value
                If value IsNot Nothing Then
                    ' A site without an IDesignerHost service, or a root that is not a
                    ' ContainerControl, leaves ContainerControl unchanged. In the designer, the
                    ' root form or user control becomes the container.
                    Dim service As IDesignerHost = DirectCast(value.GetService(GetType(IDesignerHost)), IDesignerHost)
                    If service IsNot Nothing Then
                        Dim rootComponent As IComponent = service.RootComponent
                        If TypeOf rootComponent Is ContainerControl Then
                            Me.ContainerControl = DirectCast(rootComponent, ContainerControl)
                        End If
                    End If
                End If
            Catch ex As Exception
                'do nothing
            End Try
        End Set
    End Property

#End Region

#Region "Funzioni"

    Public Sub UpdateContainer()
        Try
            ' With no Site this call throws, and the Catch turns the method into a no-op. The same
            ' holds when no IDesignerHost service is offered or the root is not a
            ' ContainerControl.
            Dim service As IDesignerHost = DirectCast(Site.GetService(GetType(IDesignerHost)), IDesignerHost)
            If service Is Nothing Then
                Return
            End If

            Dim rootComponent As IComponent = service.RootComponent
            If TypeOf rootComponent Is ContainerControl Then
                ContainerControl = DirectCast(rootComponent, ContainerControl)
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub
    Private Sub OnLoad(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Each read of TargetControls runs its getter, so by this point every direct child not
            ' yet listed has been added as True.
            If TargetControls Is Nothing OrElse TargetControls.Count = 0 Then
                Return
            End If

            For Each targetControl As KeyValuePair(Of String, Boolean) In TargetControls
                ' The ControlCollection string indexer finds the child by Name and yields Nothing
                ' when none matches, so keys left from removed controls are skipped.
                Dim ctrl As Control = ContainerControl.Controls(targetControl.Key)
                If Not ctrl Is Nothing AndAlso targetControl.Value Then
                    ' Only entries flagged True reach BeginAction. Because the Catch wraps the
                    ' whole loop, an exception from one control ends the loop for all later
                    ' entries.
                    Helpers.DragResizeManager.BeginAction(ctrl, ContainerControl)
                End If
            Next
        Catch ex As Exception
            'do nothing
        End Try
    End Sub
    ''' <summary>
    ''' Any change to the container's children looks up the container again; the target list takes
    ''' in new children, with the choices already made, on its next read.
    ''' </summary>
    Private Sub OnControlRemoved(ByVal sender As Object, ByVal e As ControlEventArgs)
        UpdateContainer()
    End Sub
    Private Sub OnControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
        UpdateContainer()
    End Sub

#End Region

#Region "Enums"

    ''' <summary>
    ''' The three values choose moving, resizing or both for ControlAction, and their integers are
    ''' fixed explicitly.
    ''' </summary>
    Public Enum ControlActions
        Move = 0
        Resize = 1
        MoveAndResize = 2
    End Enum

#End Region

End Class
End Namespace
