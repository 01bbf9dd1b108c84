Imports System.ComponentModel

Namespace MVVMPattern.Bases
''' <summary>
''' Base user control that owns a TViewModel. Subclasses add their bindings by overriding
''' OnInitializeBinding, and validation errors are shown beside the bound controls.
''' </summary>
Public Class ViewCtrl(Of TViewModel As {ViewModel, New})

#Region " FIELDS "
    ''' <summary>
    ''' Error provider
    ''' </summary>
    Private m_errorProvider As New ErrorProvider()
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of the <see cref="ViewCtrl(Of ViewModel as ViewModel, New)"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ''Cette fonction sert à initialiser les composantes tâpées par le VB Designer (classe partial solitaire des procédures InitializeComponent et Dispose)
        InitializeComponent()

        ''Initialize ViewModel
        Me.ViewModel = Activator.CreateInstance(Of TViewModel)()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ViewCtrl(Of ViewModel as ViewModel, New)"/> class.
    ''' </summary>
    ''' <param name="viewModel">The view model.</param>
    Public Sub New(ByRef viewModel As TViewModel)
        MyBase.New()

        ''Cette fonction sert à initialiser les composantes tâpées par le VB Designer (classe partial solitaire des procédures InitializeComponent et Dispose)
        InitializeComponent()

        'Initialize ViewModel
        Me.ViewModel = viewModel
    End Sub
#End Region

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Bindings are created before MyBase.OnLoad raises Load, so handlers of Load already see
        ' bound controls.
        Me.OnInitializeBinding()

        AddHandler Me.ViewModel.Validated, AddressOf Me.ViewModel_Validated

        ''Appelle la fonction couche mère
        MyBase.OnLoad(e)
    End Sub
    Protected Sub ViewModel_Validated(sender As Object, e As EventArgs)
        ' Every attached control loses its error first, so a field that has become valid no longer
        ' shows an icon.
        Me.ViewModel.AttachedControls.ToList.ForEach(Sub(c) m_errorProvider.SetError(c.Value, ""))

        ' Error is empty exactly when Messages has no entries, so nothing is set in that case.
        If Not String.IsNullOrEmpty(Me.ViewModel.Error) Then
            '' error provider
            Me.ViewModel.Messages.ToList().ForEach(
                Sub(a)
                    ' Each key in Messages must also be a key in AttachedControls, or this indexer
                    ' throws KeyNotFoundException.
                    m_errorProvider.SetError(Me.ViewModel.AttachedControls(a.Key), a.Value)
                End Sub
            )
        End If
    End Sub

    Protected Overridable Sub OnInitializeBinding()
    End Sub

#Region " VIEW MODEL  "
    ''' <summary>
    ''' Gets or sets the view model.
    ''' </summary>
    ''' <value>
    ''' The view model.
    ''' </value>
    Public Property ViewModel() As TViewModel
#End Region

End Class

End Namespace
