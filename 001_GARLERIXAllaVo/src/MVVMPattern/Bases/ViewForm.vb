Namespace MVVMPattern.Bases
''' <summary>
''' Base form that owns a TViewModel. Subclasses bind in OnInitializeBinding.
''' </summary>
Public Class ViewForm(Of TViewModel As {ViewModel, New})

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of the <see cref="ViewForm(Of ViewModel as ViewModel, New)"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        'Initialize ViewModel
        Me.ViewModel = Activator.CreateInstance(Of TViewModel)()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ViewForm(Of ViewModel as ViewModel, New)"/> class.
    ''' </summary>
    ''' <param name="viewModel">The view model.</param>
    Public Sub New(ByRef viewModel As TViewModel)
        MyBase.New()
        InitializeComponent()

        'Initialize ViewModel
        Me.ViewModel = viewModel
    End Sub
#End Region

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Bindings are added before MyBase.OnLoad raises Load. This form does not handle
        ' Validated, so no error icons are shown here.
        OnInitializeBinding()
        MyBase.OnLoad(e)
    End Sub

    Protected Overridable Sub OnInitializeBinding()

    End Sub

    ''' <summary>
    ''' Gets or sets the view model.
    ''' </summary>
    ''' <value>
    ''' The view model.
    ''' </value>
    Public Property ViewModel As TViewModel

End Class
End Namespace
