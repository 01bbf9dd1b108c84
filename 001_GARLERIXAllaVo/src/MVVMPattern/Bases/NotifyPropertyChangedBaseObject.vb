Imports System.Runtime.CompilerServices
Imports System.Linq.Expressions
Imports System.ComponentModel

Namespace MVVMPattern.Bases
''' <seealso cref="System.ComponentModel.INotifyPropertyChanged" />
Public Class NotifyPropertyChangedBaseObject
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Occurs when a property value changes.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Notifies the property changed.
    ''' </summary>
    ''' <param name="propertyName">Name of the property.</param>
    Public Overloads Sub NotifyPropertyChanged(<CallerMemberName()> Optional ByVal propertyName As String = Nothing)
        ' Called without an argument, CallerMemberName supplies the name of the calling property
        ' or method.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Notifies the property changed.
    ''' </summary>
    ''' <param name="action">The action.</param>
    Public Overloads Sub NotifyPropertyChanged(Of T)(action As Expressions.Expression(Of Func(Of T)))
        ' Example: NotifyPropertyChanged(Function() Me.Name) raises PropertyChanged with "Name",
        ' and the name is checked at compile time.
        Dim propertyName = GetPropertyName(action)
        Me.NotifyPropertyChanged(propertyName)
    End Sub

    ''' <summary>
    ''' Gets the name of the property.
    ''' </summary>
    ''' <param name="Action">The action.</param>
    Private Shared Function GetPropertyName(Of T)(Action As System.Linq.Expressions.Expression(Of Func(Of T))) As String
        ' A body that is not a member access gives Nothing from TryCast, and .Member then throws
        ' NullReferenceException.
        Return TryCast(Action.Body, MemberExpression).Member.Name
    End Function

End Class
End Namespace
