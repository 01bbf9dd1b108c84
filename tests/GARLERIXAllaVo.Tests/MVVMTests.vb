Imports System.ComponentModel.DataAnnotations
Imports GARLERIX.AllaVo.MVVMPattern.Bases

Public Class MVVMTests

    ''' <summary>
    ''' The attribute messages are the texts that Validate returns under each property name.
    ''' </summary>
    Public Class Person
        Inherits Model
        ''' <summary>
        ''' A new Person's Name is Nothing, so this rule fails until a name is typed; an empty
        ''' string fails it too.
        ''' </summary>
        <Required(ErrorMessage:="Name is required")>
        Public Property Name As String
        ''' <summary>
        ''' A new Person's Age of 0 lies in range, so at first only Name fails.
        ''' </summary>
        <Range(0, 150, ErrorMessage:="Age is out of range")>
        Public Property Age As Integer
    End Class

    Public Class PersonViewModel
        Inherits ViewModel
        Public Sub New()
            ' The model must exist before binding, because both properties cast it on every read
            ' and write.
            Model = New Person()
        End Sub
        Public Property Name As String
            Get
                Return DirectCast(Model, Person).Name
            End Get
            Set(value As String)
                DirectCast(Model, Person).Name = value
            End Set
        End Property
        Public Property Age As Integer
            Get
                Return DirectCast(Model, Person).Age
            End Get
            Set(value As Integer)
                DirectCast(Model, Person).Age = value
            End Set
        End Property
    End Class

    Public Class PersonView
        Inherits ViewCtrl(Of PersonViewModel)
        ''' <summary>
        ''' AgeBox sits 30 below NameBox, which is why the error icons appear at y 2 and y 32.
        ''' </summary>
        Public ReadOnly NameBox As New TextBox(), AgeBox As New TextBox With {.Top = 30}
        Protected Overrides Sub OnInitializeBinding()
            Controls.AddRange({NameBox, AgeBox})
            ViewModel.Bind(NameBox, Function(c) c.Text, Function(v) v.Name)
            ' Through this binding, the text "200" reaches the Integer Age as 200.
            ViewModel.Bind(AgeBox, Function(c) c.Text, Function(v) v.Age, True)
        End Sub
    End Class

    <Fact>
    Public Sub ViewModelValidate_FillsMessagesAndViewShowsThemOnBoundControls()
        Using form As New Form(), view As New PersonView()
            form.Controls.Add(view)
            form.Show()
            view.AgeBox.Text = "200"
            Dim messages = view.ViewModel.Validate()

            Assert.Equal(200, DirectCast(view.ViewModel.Model, Person).Age)
            Assert.Equal("Name is required", messages("Name"))
            Assert.Equal("Age is out of range", view.ViewModel("Age"))
            ' Error joins all messages with line breaks, Name's before Age's.
            Assert.Equal("Name is required" & Environment.NewLine & "Age is out of range", view.ViewModel.Error)
            ' An error icon now stands right of each bound box.
            Dim icons = view.Controls.Cast(Of Control).Where(Function(c) c.Visible AndAlso c IsNot view.NameBox AndAlso c IsNot view.AgeBox)
            ' An x of 100 lies just right of a TextBox's default width of 100, and each icon sits
            ' 2 below its box's top.
            Assert.Equal({New Point(100, 2), New Point(100, 32)}, icons.Select(Function(c) c.Location))
        End Using
    End Sub

    <Fact>
    Public Sub ViewModelValidate_ChecksTheModelAgainUnlessCancelled()
        Using form As New Form(), view As New PersonView()
            form.Controls.Add(view)
            form.Show()
            Dim vm = view.ViewModel
            Assert.Equal("Name", vm.Validate().Keys.Single())

            ' Once fixed, the model validates clean and the icons go.
            view.NameBox.Text = "Ann"
            Assert.Empty(vm.Validate())
            Assert.Equal("", vm.Error)
            Assert.False(view.Controls.Cast(Of Control).Any(Function(c) c.Visible AndAlso c IsNot view.NameBox AndAlso c IsNot view.AgeBox))

            ' A cancelling Validating handler keeps the messages and raises no Validated.
            Dim validated = 0
            AddHandler vm.Validating, Sub(s, e) e.Cancel = True
            AddHandler vm.Validated, Sub(s, e) validated += 1
            view.NameBox.Text = ""
            ' With Cancel set, Validate returns no messages even though the emptied Name would
            ' fail the Required rule.
            Assert.Empty(vm.Validate())
            Assert.Equal(0, validated)
        End Using
    End Sub

End Class
