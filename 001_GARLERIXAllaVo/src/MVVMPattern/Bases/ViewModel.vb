' ViewModel joins a model's validation to WinForms bindings. Validate passes a ValidationContext
' to the model's own Validate and groups the error texts by property name in Messages. It joins
' those texts into Error and then raises Validated. The IDataErrorInfo indexer reads Messages back
' for one property. The Bind extension records each bound control in AttachedControls under the
' same view-model property name, so a view can pair message keys with controls. Model must be
' castable to the Model type, or Validate fails on its cast.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Environment

Namespace MVVMPattern.Bases
Public MustInherit Class ViewModel
    Inherits NotifyPropertyChangedBaseObject
    Implements IDataErrorInfo

#Region " FIELDS "
    ''' <summary>
    ''' The model
    ''' </summary>
    Private m_model As Object
#End Region

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ViewModel"/> class.
    ''' </summary>
    Protected Sub New()
    End Sub

#Region " M-V-VM Properties "
    Private m_error As String
    ''' <summary>
    ''' Keyed by the view-model property name taken from Bind's dataMember. Dictionary.Add throws
    ''' ArgumentException if the same property is bound twice.
    ''' </summary>
    Private _AttachedControls As New Dictionary(Of String, IBindableComponent)
    ''' <summary>
    ''' Keyed by the first member name of each ValidationResult. A value holds several messages
    ''' separated by NewLine when one property fails more than one rule.
    ''' </summary>
    Private _Messages As New Dictionary(Of String, String)
    ''' <summary>
    ''' Re-entrancy guard: while true, a nested Validate call skips the model check and only
    ''' rebuilds Error and raises Validated.
    ''' </summary>
    Private _IsValidating As Boolean

    ''' <summary>
    ''' Gets or sets the model.
    ''' </summary>
    ''' <value>
    ''' The model.
    ''' </value>
    Public Overridable Property Model As Object
        Get
            Return m_model
        End Get
        Set(value As Object)
            m_model = value
        End Set
    End Property

    Public ReadOnly Property AttachedControls As Dictionary(Of String, IBindableComponent)
        Get
            Return _AttachedControls
        End Get
    End Property

    Public ReadOnly Property Messages As Dictionary(Of String, String)
        Get
            Return _Messages
        End Get
    End Property

    Public Property IsValidating As Boolean
        Get
            Return _IsValidating
        End Get
        Set(value As Boolean)
            _IsValidating = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Only refreshed by Validate, so it stays Nothing until the first call.
    ''' </summary>
    Public ReadOnly Property [Error] As String Implements IDataErrorInfo.Error
        Get
            Return m_error
        End Get
    End Property

    ''' <summary>
    ''' A property with no recorded message yields String.Empty, which binding consumers read as no
    ''' error.
    ''' </summary>
    Default Public ReadOnly Property Item(columnName As String) As String Implements IDataErrorInfo.Item
        Get
            If Messages IsNot Nothing AndAlso Messages.ContainsKey(columnName) = True Then
                Return Messages(columnName)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Order of steps: raise Validating, then run the model check if not cancelled and not already
    ''' running, then rebuild Error, then raise Validated unless cancelled.
    ''' </summary>
    Public Function Validate() As Dictionary(Of String, String)
        Dim e As New CancelEventArgs(False)

        ' A handler that sets Cancel suppresses both the model check and the Validated event, but
        ' Error is still rebuilt from the existing messages.
        OnValidating(Me, e)
        If Not e.Cancel AndAlso Not Me.IsValidating Then
            Me.IsValidating = True

            '' create validation context
            Dim context As New ValidationContext(Me.Model, Nothing, Nothing)

            '' validate
            Dim results As IEnumerable(Of ValidationResult) = DirectCast(Me.Model, Model).Validate(context)

            ' Cleared only when the check actually runs, so a cancelled or nested call keeps the
            ' previous messages.
            Me.Messages.Clear()
            If results IsNot Nothing AndAlso results.Any Then
                results.ToList.
                ForEach(
                    Sub(r)
                        ' MemberNames.First throws on a result that names no member. Example:
                        ' "Required" and then "Too long" for Name end up stored as "Required" &
                        ' NewLine & "Too long".
                        If Me.Messages.ContainsKey(r.MemberNames.First) = False Then
                            Me.Messages.Add(r.MemberNames.First, r.ErrorMessage)
                        Else
                            Me.Messages(r.MemberNames.First) &= [Environment].NewLine & r.ErrorMessage
                        End If
                    End Sub
                )
            End If
            Me.IsValidating = False
        End If
        ' With no messages this is an empty string, which is what ViewCtrl tests to decide whether
        ' to show errors.
        Me.m_error = String.Join(NewLine, Me.Messages.Select(Function(m) m.Value))

        If e.Cancel = False Then
            OnValidated(Me, EventArgs.Empty)
        End If

        ' Returns the live dictionary, so later Validate calls change what the caller holds.
        Return Me.Messages
    End Function

    Public Delegate Sub ValidatedEventHandler(sender As Object, e As EventArgs)
    Public Event Validated As ValidatedEventHandler
    Protected Overridable Sub OnValidated(sender As Object, e As EventArgs)
        RaiseEvent Validated(sender, e)
    End Sub

    Public Delegate Sub ValidatingEventHandler(sender As Object, e As CancelEventArgs)
    Public Event Validating As ValidatingEventHandler
    Protected Overridable Sub OnValidating(sender As Object, e As CancelEventArgs)
        RaiseEvent Validating(sender, e)
    End Sub

End Class

Public Module ViewModelExtensions

    ''' <summary>
    ''' Binds the specified view model.
    ''' </summary>
    ''' <typeparam name="TViewModel">The type of the view model.</typeparam>
    ''' <typeparam name="TControl">The type of the control.</typeparam>
    ''' <typeparam name="T1">The type of the 1.</typeparam>
    ''' <typeparam name="T2">The type of the 2.</typeparam>
    ''' <param name="viewModel">The view model.</param>
    ''' <param name="control">The control.</param>
    ''' <param name="propertyName">Name of the property.</param>
    ''' <param name="dataMember">The data member.</param>
    ''' <param name="formattingEnabled"></param>
    ''' <param name="updateMode"></param>
    ''' <param name="autoValidate"></param>
    ''' <returns>
    ''' A System.Windows.Forms.Binding object.
    ''' </returns>
    <Runtime.CompilerServices.Extension()>
    Public Function Bind(Of TViewModel As ViewModel, TControl As {Control, IBindableComponent}, T1, T2)(
        viewModel As TViewModel,
        control As TControl,
        propertyName As Linq.Expressions.Expression(Of Func(Of TControl, T1)),
        dataMember As Linq.Expressions.Expression(Of Func(Of TViewModel, T2)),
        Optional ByVal formattingEnabled As Boolean = False,
        Optional ByVal updateMode As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged,
        Optional ByVal autoValidate As Boolean = False) As Binding

        With viewModel
            ' For dataMember Function(vm) vm.Name the key is "Name", matching the member names the
            ' model reports in its results.
            .AttachedControls.Add(GetPropertyName(dataMember), control)
        End With

        If autoValidate = True Then
            ' The lambda is relaxed to a CancelEventHandler and discards the returned dictionary,
            ' so validation failure never cancels the control's focus change.
            AddHandler DirectCast(control, Control).Validating, Function(s, e) viewModel.Validate()
        End If

        ' For propertyName Function(c) c.Text and dataMember Function(vm) vm.Name, this binds the
        ' control's Text to the view model's Name.
        Return DirectCast(control, Control).DataBindings.Add(
            GetPropertyName(propertyName), viewModel, GetPropertyName(dataMember), formattingEnabled, updateMode)
    End Function

    ''' <summary>
    ''' Gets the name of the property.
    ''' </summary>
    ''' <typeparam name="T1">The type of the 1.</typeparam>
    ''' <typeparam name="T2">The type of the 2.</typeparam>
    ''' <param name="action">The action.</param>
    ''' <returns>The property name </returns>
    <Runtime.CompilerServices.Extension()>
    Private Function GetPropertyName(Of T1, T2)(action As Linq.Expressions.Expression(Of Func(Of T1, T2))) As String
        ' The expression body must be a direct member access such as c.Text. A method call or a
        ' conversion wrapped around it makes DirectCast throw InvalidCastException.
        Return DirectCast(action.Body, Linq.Expressions.MemberExpression).Member.Name
    End Function

End Module
End Namespace
