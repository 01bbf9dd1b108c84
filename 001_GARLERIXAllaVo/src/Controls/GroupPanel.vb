' Collapsible, titled panel: a title strip is painted into the top padding with an optional left
' image, an optional right-side action image and an expander glyph, and a click in that strip
' toggles between expanded and collapsed. The shadowed Padding, BorderStyle and TitleHeight each
' rebuild the base Padding so child controls sit below the title strip. State and the shadowed
' Height share a remembered expanded height. OnPaint stores the rectangles where the two images
' were drawn, and the mouse handlers and OnClick hit-test against them, so hover, pressed and
' click behaviour depend on an earlier paint. Colors come from a brightness theme resolved through
' NetToolsMgr, and expander glyphs are loaded once per size into shared caches used by every
' instance.
Imports System.ComponentModel
Imports GARLERIX.NetTools

Namespace Controls
Public Class GroupPanel : Inherits Panel
    ''' <summary>
    ''' The numeric values matter: GetExpanderImage indexes its cached arrays with them, so Expand
    ''' (0) takes the first loaded image and Collapse (1) the second.
    ''' </summary>
    Public Enum PanelState
        Expand
        Collapse
    End Enum
    ''' <summary>
    ''' Raised from OnClick when the click lands on the drawn action image; a handler that sets
    ''' Cancel stops the same click from toggling the panel.
    ''' </summary>
    Public Event ActionClicked(ByVal sender As Object, ByVal e As CancelEventArgs)
    ''' <summary>
    ''' Bridges a ByRef flag to the event: the flag's incoming value seeds Cancel, and whatever
    ''' value the handlers leave in Cancel is written back for OnClick to test.
    ''' </summary>
    Protected Overridable Sub OnActionClicked(ByRef CancelStateChange As Boolean)
        Dim args As New System.ComponentModel.CancelEventArgs(CancelStateChange)
        RaiseEvent ActionClicked(Me, args)
        CancelStateChange = args.Cancel
    End Sub


    ''' <summary>
    ''' Returns the expander glyph for the given size and state. The two images for that size are
    ''' loaded on first use and kept in shared arrays for all panels. Is32x32 and Is40x40 have their
    ''' own sets; every other value, None included, falls to the 20-pixel set.
    ''' </summary>
    Private Shared Function GetExpanderImage(ByVal UIImageSizeToUse As NetToolsMgr.UIImageSizeToUse_e, State As PanelState) As Image
        Select Case UIImageSizeToUse

            Case NetToolsMgr.UIImageSizeToUse_e.Is32x32
                If m_Expander_32_Images Is Nothing Then m_Expander_32_Images = New Image() {CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_COLLAPSE_NORMAL_32_PNG"), Image),
                                                                         CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_EXPANDER_NORMAL_32_PNG"), Image)}
                Return (m_Expander_32_Images(State))

            Case NetToolsMgr.UIImageSizeToUse_e.Is40x40
                If m_Expander_40_Images Is Nothing Then m_Expander_40_Images = New Image() {CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_COLLAPSE_NORMAL_40_PNG"), Image),
                                                                          CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_EXPANDER_NORMAL_40_PNG"), Image)}
                Return (m_Expander_40_Images(State))

            Case Else
                If m_Expander_20_Images Is Nothing Then m_Expander_20_Images = New Image() {CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_COLLAPSE_NORMAL_20_PNG"), Image),
                                                                         CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_EXPANDER_NORMAL_20_PNG"), Image)}
                Return (m_Expander_20_Images(State))

        End Select
    End Function
    ''' <summary>
    ''' Uses the same lazy per-size caching as GetExpanderImage, indexed by PanelCheckState, so
    ''' Unchecked (0) takes the first image and Checked (1) the second.
    ''' </summary>
    Private Shared Function GetCheckerImage(ByVal UIImageSizeToUse As NetToolsMgr.UIImageSizeToUse_e, State As PanelCheckState) As Image

        Select Case UIImageSizeToUse
            Case NetToolsMgr.UIImageSizeToUse_e.Is32x32
                If m_Checker_32_Images Is Nothing Then m_Checker_32_Images = New Image() {CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_COLLAPSE_NORMAL_32_PNG"), Image),
                                                                         CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_EXPANDER_NORMAL_32_PNG"), Image)}
                Return (m_Checker_32_Images(State))

            Case NetToolsMgr.UIImageSizeToUse_e.Is40x40
                If m_Checker_40_Images Is Nothing Then m_Checker_40_Images = New Image() {CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_COLLAPSE_NORMAL_40_PNG"), Image),
                                                                          CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_EXPANDER_NORMAL_40_PNG"), Image)}
                Return (m_Checker_40_Images(State))

            Case Else
                If m_Checker_20_Images Is Nothing Then m_Checker_20_Images = New Image() {CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_COLLAPSE_NORMAL_20_PNG"), Image),
                                                                         CType(NetToolsMgr.GetResourceObject("swStyleBlueu_PNG_EXPANDER_NORMAL_20_PNG"), Image)}
                Return (m_Checker_20_Images(State))
        End Select
    End Function

    ''' <summary>
    ''' Shared across all GroupPanel instances. Each array stays Nothing until its size is first
    ''' requested, then holds two images in enum order.
    ''' </summary>
    Private Shared m_Expander_20_Images As Image() = Nothing
    Private Shared m_Expander_32_Images As Image() = Nothing
    Private Shared m_Expander_40_Images As Image() = Nothing

    Private Shared m_Checker_20_Images As Image() = Nothing
    Private Shared m_Checker_32_Images As Image() = Nothing
    Private Shared m_Checker_40_Images As Image() = Nothing

    Public Enum PanelCheckState
        [Unchecked]
        [Checked]
    End Enum

    Private m_BorderLineColor As Color = Color.Empty
    <Browsable(False)>
    Public Property BorderLineColor As Color
        Get
            Return m_BorderLineColor
        End Get
        Set(value As Color)
            m_BorderLineColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Height in pixels of the title strip. It feeds the top base padding, the collapsed height and
    ''' every vertical centering in OnPaint.
    ''' </summary>
    Private m_TitleHeight As Integer = 20
    Private m_TitleFont As Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
    ''' <summary>
    ''' Empty means OnPaint chooses the title color from the theme and ForeColor instead.
    ''' </summary>
    Private m_TitleForeColor As Color = Color.Empty

    <Browsable(False)>
    <DefaultValue(GetType(Color), "Empty")>
    Public Property TitleForeColor As Color
        Get
            Return m_TitleForeColor
        End Get
        Set(value As Color)
            m_TitleForeColor = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' m_Expendable and m_Collapsable decide which direction a title click may toggle and whether
    ''' the expander glyph is drawn. CanExpand and CanCollapse keep at least one of them True.
    ''' </summary>
    Private m_PanelState As PanelState = PanelState.Expand
    Private m_Expendable As Boolean = True
    Private m_Collapsable As Boolean = True
    Private m_CheckState As PanelCheckState = PanelCheckState.Unchecked
    Private m_Checkable As Boolean = False

    ''' <summary>
    ''' Raised on every State assignment, including one that matches the current state and changes
    ''' nothing.
    ''' </summary>
    Public Event StateChanged(Sender As GroupPanel, St As PanelState)
    <Category("Appearence")>
    <Browsable(False)>
    <DefaultValue(GetType(NetToolsMgr.InterfaceBrightness_e), "Undefined")>
    <Description("Interface brightness theme.")>
    Public Property InterfaceBrightness As NetToolsMgr.InterfaceBrightness_e
        Get
            Return _InterfaceBrightnessTheme
        End Get
        Set(ByVal value As NetToolsMgr.InterfaceBrightness_e)
            ' The outer test always lets an Undefined theme re-enter. The inner test reloads
            ' either when the theme is Undefined and the applied theme is not the default, or when
            ' the value is non-negative and differs from the applied theme. Any exception is
            ' swallowed, and the colors stay as they were.
            Try
                If (Not _InterfaceBrightnessTheme = value) Or _InterfaceBrightnessTheme = NetToolsMgr.InterfaceBrightness_e.Undefined Then
                    _InterfaceBrightnessTheme = value
                    If (_InterfaceBrightnessTheme = NetToolsMgr.InterfaceBrightness_e.Undefined AndAlso Not _CurrentInterfaceBrightness = NetToolsMgr.DefaultInterfaceBrightnessTheme) Or (_InterfaceBrightnessTheme >= 0 AndAlso Not _CurrentInterfaceBrightness = _InterfaceBrightnessTheme) Then
                        LoadInterfaceBrightness()
                        Me.Invalidate()
                    End If
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Resolves Undefined to the NetToolsMgr default and records the result in
    ''' _CurrentInterfaceBrightness first, so the setter's comparisons see the theme even when the
    ''' Custom branch returns without touching colors.
    ''' </summary>
    Private Sub LoadInterfaceBrightness()
        Try
            Dim TargetInterfaceBrightnessTheme As NetToolsMgr.InterfaceBrightness_e = _InterfaceBrightnessTheme
            If TargetInterfaceBrightnessTheme = NetToolsMgr.InterfaceBrightness_e.Undefined Then TargetInterfaceBrightnessTheme = NetToolsMgr.DefaultInterfaceBrightnessTheme
            _CurrentInterfaceBrightness = TargetInterfaceBrightnessTheme
            If TargetInterfaceBrightnessTheme = NetToolsMgr.InterfaceBrightness_e.Custom Then
                Return
            End If

            BackColor = NetToolsMgr.GetInterfaceBrightnessThemeBackColor(TargetInterfaceBrightnessTheme)
            ForeColor = NetToolsMgr.GetInterfaceBrightnessThemeForeColor(TargetInterfaceBrightnessTheme)

            If Not _CurrentInterfaceBrightness = NetToolsMgr.InterfaceBrightness_e.Blues Then
                ForeColor = Color.FromArgb(69, 69, 69)
            End If
        Catch ex As Exception
        End Try
    End Sub


    <Category("Appearence")>
    <Browsable(False)>
    <DefaultValue(GetType(NetToolsMgr.UIImageSizeToUse_e), "None")>
    <Description("Interface Image Size.")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property UIImageSizeToUse As NetToolsMgr.UIImageSizeToUse_e
        Get
            Return m_UIImageSizeToUse
        End Get
        Set(ByVal value As NetToolsMgr.UIImageSizeToUse_e)
            ' Only a real change reloads and repaints; the new size takes effect in OnPaint
            ' through GetExpanderImage.
            If Not m_UIImageSizeToUse = value Then
                m_UIImageSizeToUse = value
                LoadUIImageSizeToUse()
                Me.Invalidate()
            End If
        End Set
    End Property

    Friend Sub LoadUIImageSizeToUse()
    End Sub

    Public Property TitleHeight() As Integer
        Get
            Return m_TitleHeight
        End Get
        Set(ByVal value As Integer)
            ' Rebuilds the base Padding from the user padding: title height plus 2 on top, plus
            ' one pixel per side when bordered. With TitleHeight 20, empty Padding and no border,
            ' the base padding becomes (0, 22, 0, 0); with a border it becomes (1, 22, 1, 1).
            m_TitleHeight = value
            If (m_BorderStyle = BorderStyle.None) Then
                MyBase.Padding = New Padding(m_Padding.Left, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right, m_Padding.Bottom)
            Else
                MyBase.Padding = New Padding(m_Padding.Left + 1, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right + 1, m_Padding.Bottom + 1)
            End If
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Last expanded height, restored on expand. A value of 0 means no height was recorded.
    ''' </summary>
    Private MyExpandedSize As Integer = 0
    Public Property State() As PanelState
        Get
            Return m_PanelState
        End Get
        Set(ByVal value As PanelState)
            ' Collapsing hides every child, remembers the current height, then shrinks the panel
            ' to the title strip, or to the title strip plus 2 when BorderStyle is not None.
            If (value = PanelState.Collapse And m_PanelState = PanelState.Expand) Then

                For Each c As Control In Controls
                    c.Visible = False
                Next
                MyExpandedSize = Height
                m_PanelState = value
                If (m_BorderStyle = BorderStyle.None) Then
                    MyBase.Height = m_TitleHeight
                Else
                    MyBase.Height = m_TitleHeight + 2
                End If
            ElseIf (value = PanelState.Expand And m_PanelState = PanelState.Collapse) Then
                ' Expanding sets the state first, then restores the height and shows every child.
                ' Children that were hidden before the collapse also come back visible.
                m_PanelState = value
                ' Nothing compares as 0 for an Integer, so when no height was ever recorded the
                ' panel stays at its collapsed height.
                If Not MyExpandedSize = Nothing Then MyBase.Height = MyExpandedSize
                For Each c As Control In Controls
                    c.Visible = True
                Next
            End If
            Me.Invalidate()
            RaiseEvent StateChanged(Me, value)
        End Set
    End Property

    Private m_Padding As Padding = Padding.Empty
    ''' <summary>
    ''' Shadows the base Padding: the getter returns only the user part, while the base value also
    ''' carries the title strip and border offsets used for child layout.
    ''' </summary>
    Public Shadows Property Padding() As Padding
        Get
            Return m_Padding
        End Get
        Set(ByVal value As Padding)
            m_Padding = value
            If (m_BorderStyle = BorderStyle.None) Then
                MyBase.Padding = New Padding(m_Padding.Left, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right, m_Padding.Bottom)
            Else
                MyBase.Padding = New Padding(m_Padding.Left + 1, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right + 1, m_Padding.Bottom + 1)
            End If
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base BorderStyle. The constructor fixes the base at None, so this value only
    ''' changes padding and collapsed height; OnPaint draws no border from it.
    ''' </summary>
    Public Shadows Property BorderStyle() As BorderStyle
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            m_BorderStyle = value
            If (m_BorderStyle = BorderStyle.None) Then
                MyBase.Padding = New Padding(m_Padding.Left, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right, m_Padding.Bottom)
            Else
                MyBase.Padding = New Padding(m_Padding.Left + 1, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right + 1, m_Padding.Bottom + 1)
            End If
            Me.Invalidate()
        End Set
    End Property

    Public Property TitleFont() As Font
        Get
            Return m_TitleFont
        End Get
        Set(ByVal value As Font)
            m_TitleFont = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Alias for Text that also repaints, because OnPaint draws the title from Text.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
            Me.Invalidate()
        End Set
    End Property

    Private m_BorderStyle As BorderStyle = BorderStyle.None
    Private m_Image As Image = Nothing
    Private m_ImageMouseOn As Image = Nothing
    Private m_ImageMouseDown As Image = Nothing

    <DefaultValue(CObj(Nothing))>
    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal Value As Image)
            ' MakeTransparent edits the assigned bitmap itself, turning magenta pixels
            ' transparent. A non-Bitmap image makes the cast throw after the field is already set.
            ' Here the exception propagates, while the hover and pressed setters swallow it.
            m_Image = Value
            If (Not m_Image Is Nothing) Then
                CType(m_Image, Bitmap).MakeTransparent(Color.Magenta)
            End If
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)>
    <DefaultValue(CObj(Nothing))>
    Public Property ImageMouseOn() As Image
        Get
            Return m_ImageMouseOn
        End Get
        Set(ByVal Value As Image)
            m_ImageMouseOn = Value
            Try
                If (Not m_ImageMouseOn Is Nothing) Then
                    CType(m_ImageMouseOn, Bitmap).MakeTransparent(Color.Magenta)
                End If
            Catch ex As Exception
            End Try
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)>
    <DefaultValue(CObj(Nothing))>
    Public Property ImageMouseDown() As Image
        Get
            Return m_ImageMouseDown
        End Get
        Set(ByVal Value As Image)
            m_ImageMouseDown = Value
            Try
                If (Not m_ImageMouseDown Is Nothing) Then
                    CType(m_ImageMouseDown, Bitmap).MakeTransparent(Color.Magenta)
                End If
            Catch ex As Exception
            End Try
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Where the left image was last drawn, or Empty when none was drawn. The mouse handlers and
    ''' OnClick hit-test against it, so it is only as current as the last paint.
    ''' </summary>
    Private m_ImageRect As System.Drawing.Rectangle = System.Drawing.Rectangle.Empty

    Private m_MouseOnImage As Boolean = False
    Private m_MouseDownImage As Boolean = False


    Private m_ActionImage As Image = Nothing
    Private m_ActionImageMouseOn As Image = Nothing
    Private m_ActionImageMouseDown As Image = Nothing

    <DefaultValue(CObj(Nothing))>
    Public Property ActionImage() As Image
        Get
            Return m_ActionImage
        End Get
        Set(ByVal Value As Image)
            m_ActionImage = Value
            If (Not m_ActionImage Is Nothing) Then
                CType(m_ActionImage, Bitmap).MakeTransparent(Color.Magenta)
            End If
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)>
    <DefaultValue(CObj(Nothing))>
    Public Property ActionImageMouseOn() As Image
        Get
            Return m_ActionImageMouseOn
        End Get
        Set(ByVal Value As Image)
            m_ActionImageMouseOn = Value
            Try
                If (Not m_ActionImageMouseOn Is Nothing) Then
                    CType(m_ActionImageMouseOn, Bitmap).MakeTransparent(Color.Magenta)
                End If
            Catch ex As Exception
            End Try
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)>
    <DefaultValue(CObj(Nothing))>
    Public Property ActionImageMouseDown() As Image
        Get
            Return m_ActionImageMouseDown
        End Get
        Set(ByVal Value As Image)
            m_ActionImageMouseDown = Value
            Try
                If (Not m_ActionImageMouseDown Is Nothing) Then
                    CType(m_ActionImageMouseDown, Bitmap).MakeTransparent(Color.Magenta)
                End If
            Catch ex As Exception
            End Try
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Same role as m_ImageRect, for the action image.
    ''' </summary>
    Private m_ActionImageRect As System.Drawing.Rectangle = System.Drawing.Rectangle.Empty

    Private m_MouseOnActionImage As Boolean = False
    Private m_MouseDownActionImage As Boolean = False


    ''' <summary>
    ''' The first field holds the applied theme and the second the requested one. Both start as
    ''' Custom, which LoadInterfaceBrightness treats as leaving colors to the caller.
    ''' </summary>
    Private _CurrentInterfaceBrightness As NetToolsMgr.InterfaceBrightness_e = NetToolsMgr.InterfaceBrightness_e.Custom
    Private _InterfaceBrightnessTheme As NetToolsMgr.InterfaceBrightness_e = NetToolsMgr.InterfaceBrightness_e.Custom
    Private m_UIImageSizeToUse As NetToolsMgr.UIImageSizeToUse_e = NetToolsMgr.UIImageSizeToUse_e.None
    ''' <summary>
    ''' Gates both the drawing of the action image and its click handling in OnClick.
    ''' </summary>
    <DefaultValue(False)>
    Public Property WithAction As Boolean

    <Browsable(False)>
    <DefaultValue(True)>
    Public Property CanExpand() As Boolean
        Get
            Return m_Expendable
        End Get
        Set(ByVal value As Boolean)
            ' Turning expansion off forces collapsing back on and collapses an expanded panel.
            m_Expendable = value
            If m_Expendable = False Then
                m_Collapsable = True
                If State = PanelState.Expand Then State = PanelState.Collapse
            End If
        End Set
    End Property

    <Browsable(False)>
    <DefaultValue(True)>
    Public Property CanCollapse() As Boolean
        Get
            Return m_Collapsable
        End Get
        Set(ByVal value As Boolean)
            ' Mirror of CanExpand: turning collapsing off re-enables expansion and expands a
            ' collapsed panel. Passing True to CanExpand does not run its collapse branch.
            m_Collapsable = value
            If Not CanCollapse Then
                CanExpand = True
                If State = PanelState.Collapse Then State = PanelState.Expand
            End If

        End Set
    End Property

    <Browsable(False)>
    <DefaultValue(True)>
    Public Property CanCheck() As Boolean
        Get
            Return m_Checkable
        End Get
        Set(ByVal value As Boolean)
            m_Checkable = value
        End Set
    End Property

    ''' <summary>
    ''' Writes are ignored unless the requested theme is Custom, so callers cannot override theme
    ''' colors.
    ''' </summary>
    Public Shadows Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As Color)
            If _InterfaceBrightnessTheme = NetToolsMgr.InterfaceBrightness_e.Custom Then MyBase.ForeColor = value
        End Set
    End Property

    Public Shadows Property Width As Integer
        Get
            Return MyBase.Width
        End Get
        Set(value As Integer)
            MyBase.Width = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed so that a height set while collapsed is only remembered: it becomes the size
    ''' restored on the next expand, and it applies at once only when the panel is expanded.
    ''' </summary>
    Public Shadows Property Height As Integer
        Get
            Return MyBase.Height
        End Get
        Set(value As Integer)
            MyExpandedSize = value
            If State = PanelState.Expand Then MyBase.Height = MyExpandedSize
        End Set
    End Property
    ''' <summary>
    ''' Base border and padding are set before the theme is applied. A negative default theme is
    ''' replaced with Black before assignment.
    ''' </summary>
    Public Sub New()
        MyBase.BorderStyle = BorderStyle.None
        If (m_BorderStyle = BorderStyle.None) Then
            MyBase.Padding = New Padding(m_Padding.Left, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right, m_Padding.Bottom)
        Else
            MyBase.Padding = New Padding(m_Padding.Left + 1, m_Padding.Top + m_TitleHeight + 2, m_Padding.Right + 1, m_Padding.Bottom + 1)
        End If
        Dim InterfaceBrightness As NetToolsMgr.InterfaceBrightness_e = NetToolsMgr.DefaultInterfaceBrightnessTheme
        If InterfaceBrightness < 0 Then InterfaceBrightness = NetToolsMgr.InterfaceBrightness_e.Black
        Me.InterfaceBrightness = InterfaceBrightness
        UIImageSizeToUse = NetToolsMgr.UIImageSizeToUse
    End Sub
    ''' <summary>
    ''' Paints only the title strip: a separator line at the top, the expander glyph at the right
    ''' edge, the left image, the optional action image, and the title text in whatever width
    ''' remains. The rectangle of each drawn image is stored for the mouse handlers.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim TextHeight = e.Graphics.MeasureString(Me.Text, m_TitleFont).Height
        Dim HorzBorderPadding As Integer = 8
        Dim VertBorderPadding As Integer = 2
        If Not Image Is Nothing Then
            HorzBorderPadding = Math.Max(Image.Width + 2, 18)
        End If

        ' Darker separator for the White theme, lighter for the others.
        Dim p As New Pen(Color.FromArgb(172, 172, 172))
        If InterfaceBrightness = NetToolsMgr.InterfaceBrightness_e.White Then
            p.Dispose()
            p = New Pen(Color.FromArgb(131, 131, 131))
        End If

        e.Graphics.DrawLine(p, 0, 0, Me.Width, 0)
        p.Dispose()

        ' The text area starts 8 pixels in and spans the title height; each image drawn below
        ' trims it.
        Dim TextBounds As Rectangle = New Rectangle(8, 0, Me.Width - 8, m_TitleHeight)

        ' The glyph appears only when a click could change the state: collapsible while expanded,
        ' or expandable while collapsed.
        If m_Collapsable And m_PanelState = PanelState.Expand Or m_Expendable And m_PanelState = PanelState.Collapse Then
            Dim el = GetExpanderImage(m_UIImageSizeToUse, m_PanelState)


            ' Right-aligned and vertically centered with a one-pixel downward shift. A 16-pixel
            ' glyph in a 20-pixel title lands at y = (20 - 16) / 2 + 1 = 3, and the text width
            ' shrinks to Width - 16 - 8.
            e.Graphics.DrawImage(el, New Rectangle(Me.Width - el.Width, (m_TitleHeight - el.Height) / 2 + 1, el.Width, el.Height))
            TextBounds.Width = Me.Width - el.Width - TextBounds.Left
        End If

        ' The pressed image wins over the hover image, and either one falls back to the plain
        ' image when not supplied.
        Dim LocalImageToUse As Image = m_Image
        If m_MouseDownImage Then
            If Not m_ImageMouseDown Is Nothing Then LocalImageToUse = m_ImageMouseDown
        ElseIf m_MouseOnImage Then
            If Not m_ImageMouseOn Is Nothing Then LocalImageToUse = m_ImageMouseOn
        End If
        If Not LocalImageToUse Is Nothing Then
            ' The image is centered in a 20-pixel column that starts 2 pixels in, and the text
            ' then starts at least 25 pixels past that offset. For a 16-pixel image: x = 2 + 2 =
            ' 4, text X = Max(8, 2 + Max(21, 25)) = 27, and the text width shrinks by 27 - 8 = 19.
            m_ImageRect = New Rectangle(VertBorderPadding + Math.Max(0, (20 - (LocalImageToUse.Width)) / 2), (m_TitleHeight - LocalImageToUse.Height) / 2 + 1, LocalImageToUse.Width, LocalImageToUse.Height)
            e.Graphics.DrawImage(LocalImageToUse, m_ImageRect)
            HorzBorderPadding = Math.Max(TextBounds.X, VertBorderPadding + Math.Max(LocalImageToUse.Width + 5, 25))
            TextBounds.Width = TextBounds.Width - (HorzBorderPadding - TextBounds.X)
            TextBounds.X = HorzBorderPadding
        Else
            m_ImageRect = System.Drawing.Rectangle.Empty
        End If

        If WithAction Then
            Dim LocalActionImageToUse As Image = m_ActionImage
            If m_MouseDownActionImage Then
                If Not m_ActionImageMouseDown Is Nothing Then LocalActionImageToUse = m_ActionImageMouseDown
            ElseIf m_MouseOnActionImage Then
                If Not m_ActionImageMouseOn Is Nothing Then LocalActionImageToUse = m_ActionImageMouseOn
            End If
            If Not LocalActionImageToUse Is Nothing Then
                ' Placed 4 pixels left of the text area's right edge, and the text ends 2 pixels
                ' before the image. Example with a panel 200 wide and a 16-pixel glyph and images:
                ' text right is 184, action image x = 184 - 16 - 4 = 164, text width = 164 - 2 -
                ' 27 = 135.
                m_ActionImageRect = New Rectangle(TextBounds.Right - (LocalActionImageToUse.Width) - 4, (m_TitleHeight - LocalActionImageToUse.Height) / 2 + 1, LocalActionImageToUse.Width, LocalActionImageToUse.Height)
                e.Graphics.DrawImage(LocalActionImageToUse, m_ActionImageRect)
                TextBounds.Width = m_ActionImageRect.X - 2 - TextBounds.X
            Else
                m_ActionImageRect = System.Drawing.Rectangle.Empty
            End If
        End If

        Dim TextBrush As Brush = Nothing
        ' Without an explicit title color, an empty or black ForeColor and the Black, White and
        ' Gray themes all use dark gray 69,69,69; every other case uses ForeColor.
        If m_TitleForeColor.IsEmpty Then
            If (Me.ForeColor.IsEmpty OrElse Me.ForeColor = Color.Black OrElse InterfaceBrightness = NetToolsMgr.InterfaceBrightness_e.Black) Or InterfaceBrightness = NetToolsMgr.InterfaceBrightness_e.White Or InterfaceBrightness = NetToolsMgr.InterfaceBrightness_e.Gray Then
                TextBrush = New SolidBrush(Color.FromArgb(69, 69, 69))
            Else
                TextBrush = New SolidBrush(Me.ForeColor)
            End If
        Else
            TextBrush = New SolidBrush(m_TitleForeColor)
        End If

        ' Clipping keeps a long title from painting over the expander and action images; the clip
        ' is reset afterwards.
        e.Graphics.SetClip(TextBounds)

        TextBounds.Height = Me.TitleHeight
        Dim TextFormat As New StringFormat()
        TextFormat.Alignment = StringAlignment.Near
        TextFormat.LineAlignment = StringAlignment.Center
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        e.Graphics.DrawString(Me.Text, m_TitleFont, TextBrush, TextBounds, TextFormat)
        e.Graphics.ResetClip()

        TextFormat.Dispose()
        TextBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Repaints so the title brush picks up the new ForeColor.
    ''' </summary>
    Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
        Try
            Me.Invalidate()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The action icon is checked first, and a cancelling handler leaves the state unchanged. Only
    ''' clicks inside the title bar toggle, a collapsed panel that cannot expand stays collapsed,
    ''' and an expanded one that cannot collapse stays expanded. Exceptions, including those
    ''' thrown by ActionClicked handlers, are swallowed.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        Try
            MyBase.OnClick(e)

            Dim CancelStateChange As Boolean = False

            ' A click on the left image drops its hover flag; the image does not stop the toggle
            ' below.
            If Not m_ImageRect.IsEmpty AndAlso m_ImageRect.Contains(PointToClient(MousePosition)) Then m_MouseOnImage = False

            ' Hit-tests the current cursor position against the rectangle from the last paint, not
            ' a position carried by the event.
            If WithAction And Not m_ActionImageRect.IsEmpty AndAlso m_ActionImageRect.Contains(PointToClient(MousePosition)) Then
                m_MouseOnActionImage = False
                OnActionClicked(CancelStateChange)
            End If
            If CancelStateChange Then Exit Sub

            ' Exits when the toggle would go in a disallowed direction: expanding while CanExpand
            ' is off, or collapsing while CanCollapse is off.
            If Not m_Expendable And m_PanelState = PanelState.Collapse Or Not m_Collapsable And m_PanelState = PanelState.Expand Then Exit Sub

            ' Only the title strip toggles; clicks in the content area below leave the state
            ' alone.
            If (New System.Drawing.Rectangle(0, 0, Me.Width, m_TitleHeight)).Contains(PointToClient(MousePosition)) Then
                If (State = PanelState.Collapse) Then
                    State = PanelState.Expand
                Else
                    State = PanelState.Collapse
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes hover and pressed flags for both images, giving the left image priority, and
    ''' repaints only the rectangle whose flags changed. Nothing happens when neither image was
    ''' drawn. Pressed flags are only cleared here; OnMouseDown sets them.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not m_ImageRect.IsEmpty Or Not m_ActionImageRect.IsEmpty Then
            Dim InvalidateImage As Boolean = False
            Dim InvalidateActionImage As Boolean = False
            Dim _MouseOnImage As Boolean = False
            Dim _MouseDownImage As Boolean = False
            Dim _MouseOnActionImage As Boolean = False
            Dim _MouseDownActionImage As Boolean = False

            If e.Button = System.Windows.Forms.MouseButtons.None AndAlso m_ImageRect.Contains(e.Location) Then
                _MouseOnImage = True
            ElseIf e.Button = System.Windows.Forms.MouseButtons.None AndAlso m_ActionImageRect.Contains(e.Location) Then
                _MouseOnActionImage = True
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Left AndAlso m_ImageRect.Contains(e.Location) Then
                _MouseDownImage = True
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Left AndAlso m_ActionImageRect.Contains(e.Location) Then
                _MouseDownActionImage = True
            End If

            If m_MouseOnImage <> _MouseOnImage Then
                m_MouseOnImage = _MouseOnImage
                InvalidateImage = True
            End If

            If m_MouseDownImage <> _MouseDownImage Then
                m_MouseDownImage = False
                InvalidateImage = True
            End If

            If m_MouseOnActionImage <> _MouseOnActionImage Then
                m_MouseOnActionImage = _MouseOnActionImage
                InvalidateActionImage = True
            End If

            If m_MouseDownActionImage <> _MouseDownActionImage Then
                m_MouseDownActionImage = False
                InvalidateActionImage = True
            End If

            If InvalidateImage Then Invalidate(m_ImageRect)
            If InvalidateActionImage Then Invalidate(m_ActionImageRect)

        End If

        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' A left press marks the image under the cursor as pressed and releases the other one. A press
    ''' anywhere else, or with another button, clears both. Each rectangle is repainted only when
    ''' its flag actually flips.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not m_ImageRect.IsEmpty Or Not m_ActionImageRect.IsEmpty Then
            If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso m_ImageRect.Contains(PointToClient(MousePosition)) Then
                If Not m_MouseDownImage Then
                    m_MouseDownImage = True
                    Invalidate(m_ImageRect)
                End If
                If m_MouseDownActionImage Then
                    m_MouseDownActionImage = False
                    Invalidate(m_ActionImageRect)
                End If
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Left AndAlso m_ActionImageRect.Contains(PointToClient(MousePosition)) Then
                If m_MouseDownImage Then
                    m_MouseDownImage = False
                    Invalidate(m_ImageRect)
                End If
                If Not m_MouseDownActionImage Then
                    m_MouseDownActionImage = True
                    Invalidate(m_ActionImageRect)
                End If
            Else
                If m_MouseDownImage Then
                    m_MouseDownImage = False
                    Invalidate(m_ImageRect)
                End If
                If m_MouseDownActionImage Then
                    m_MouseDownActionImage = False
                    Invalidate(m_ActionImageRect)
                End If
            End If
        End If

        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' Releasing the button clears both pressed flags, so the next paint shows the hover or plain
    ''' images again.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        If m_MouseDownImage Then
            m_MouseDownImage = False
            Invalidate(m_ImageRect)
        End If
        If m_MouseDownActionImage Then
            m_MouseDownActionImage = False
            Invalidate(m_ActionImageRect)
        End If

        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' Leaving the control clears all four flags and repaints only the images whose look changes.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        Dim InvalidateImage As Boolean = False
        Dim InvalidateActionImage As Boolean = False
        If m_MouseOnImage Then
            m_MouseOnImage = False
            InvalidateImage = True
        End If
        If m_MouseDownImage Then
            m_MouseDownImage = False
            InvalidateImage = True
        End If

        If m_MouseOnActionImage Then
            m_MouseOnActionImage = False
            InvalidateActionImage = True
        End If
        If m_MouseDownActionImage Then
            m_MouseDownActionImage = False
            InvalidateActionImage = True
        End If

        If InvalidateImage Then Invalidate(m_ImageRect)
        If InvalidateActionImage Then Invalidate(m_ActionImageRect)

        MyBase.OnMouseLeave(e)
    End Sub
End Class
End Namespace
