' Paints a WinForms Panel as a rounded, bordered box over a soft shadow, and adds design-time
' smart-tag editing. OnPaint first lets DrawShadow fill a rounded path with a PathGradientBrush
' that fades from the shadow color to transparent. It then picks the panel rectangle for the
' chosen ShadowStyle and passes it to the flat, lowered or raised drawing routine. Those routines
' fill rounded shapes through RoundedRectangle, and the two beveled styles hand their edge colors
' to DrawEdges through shared fields, so they must set them before calling it. The property
' setters store their value and invalidate, FillStyle doing so through PanelColor2; the nested
' Designer hosts child controls and offers a ControlDesignerActionList whose properties write back
' through designer transactions.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions
Imports System.Windows.Forms.Design
Imports GARLERIX.AllaVo.Renderers

Namespace Controls

    ''' <summary>
    '''     Renders shadowed panel with customized borders.
    ''' </summary>
    <DefaultProperty("ShadowColor")>
    <Category("AllaVo")>
    <Designer(GetType(ShadowPanel.Designer))>
    <DefaultEvent("ControlAdded")>
    <Description(
        "Provides a beautiful and improved panel with shadowed borders amongst other features including styling borders and edges.")>
    <DebuggerStepThrough()>
    <ToolboxBitmapAttribute(GetType(Panel))>
    Partial Public Class ShadowPanel
        Inherits Panel

#Region " Fields "
        Private _shadowTopLeftVisible As Boolean = False
        Private _borderWidth As Integer = 1
        Private _shadowDepth As Integer = 5
        Private _borderRadius As Integer = 1
        Private _shadowMargin As Integer = 2
        Private _shadowColor As Color = Color.DarkGray
        Private _borderColor As Color = Color.WhiteSmoke
        ''' <summary>
        ''' _startColor backs PanelColor and _endColor backs PanelColor2; painting always draws a
        ''' linear gradient from the first to the second, so with both WhiteSmoke by default the
        ''' fill shows one flat color.
        ''' </summary>
        Private _endColor As Color = Color.WhiteSmoke
        Private _startColor As Color = Color.WhiteSmoke
        Private _style As BevelStyles = BevelStyles.Flat
        Private _fillStyle As FillStyles = FillStyles.Solid
        Private _shadowStyle As ShadowStyles = ShadowStyles.Surrounded
        Private _gradientMode As GradientModes = GradientModes.Vertical
        Private Const _sh As Integer = 10
#End Region

#Region " Construction"
        ''' <summary>
        '''     Constructor
        ''' </summary>
        Public Sub New()
            ' UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer leaves all drawing to
            ' OnPaint and does it off-screen, so the layered shadow and panel fills don't flicker;
            ' ResizeRedraw repaints the whole control on resize because every rectangle is derived
            ' from Width and Height.
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or
                        ControlStyles.Selectable Or ControlStyles.OptimizedDoubleBuffer Or
                        ControlStyles.SupportsTransparentBackColor, True)
            ' Must come after SetStyle, because a control without SupportsTransparentBackColor
            ' rejects a transparent BackColor with an exception; transparency lets the parent show
            ' through the faded shadow edges.
            Me.BackColor = Color.Transparent
            ' Default size; the rectangle examples in DrawShadow and OnPaint below use 300 by 230.
            Me.Size = New Size(300, 230)
        End Sub
#End Region

#Region " Properties "
        ''' <summary>
        ''' No range check: the value is the inset passed to Rectangle.Inflate before the background
        ''' is filled, so 0 lets the background cover the whole border fill and a negative value
        ''' grows the background past it.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the thickness of the panel's borders.")>
        Public Overridable Property BorderThickness As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Converted with CShort at paint time, so a value above 32767 throws inside the paint
        ''' routines and that layer is skipped; 150 or more also switches DrawEdges to its wider
        ''' blend.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the panel's border radius.")>
        Public Overridable Property BorderRadius As Integer
            Get
                Return _borderRadius
            End Get
            Set(value As Integer)
                _borderRadius = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Zero or less skips DrawShadow, but OnPaint still subtracts the depth when sizing the
        ''' panel, so a negative depth enlarges the panel rectangle.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the panel's shadow depth.")>
        Public Overridable Property ShadowDepth As Integer
            Get
                Return _shadowDepth
            End Get
            Set(value As Integer)
                _shadowDepth = value
                Me.Invalidate()
            End Set
        End Property

        <Category("AllaVo Properties")>
        <Description("Sets the panel's border color.")>
        Public Overridable Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' In Solid mode the end color follows the start color so the gradient brush paints one
        ''' color; in Gradient mode only the start changes. Example: Solid, set Red gives Red to
        ''' Red; switching to Gradient keeps Red as the end until PanelColor2 is set.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the panel's background color.")>
        Public Overridable Property PanelColor As Color
            Get
                Return _startColor
            End Get
            Set(value As Color)
                _startColor = value
                If _fillStyle = FillStyles.Solid Then
                    _endColor = value
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' While FillStyle is Solid the passed value is discarded and the end color is reset to the
        ''' start color, so callers must switch FillStyle to Gradient before setting this.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the panel's ending gradient color.")>
        Public Overridable Property PanelColor2 As Color
            Get
                Return _endColor
            End Get
            Set(value As Color)
                If _fillStyle = FillStyles.Solid Then
                    _endColor = _startColor
                Else
                    _endColor = value
                End If
                Me.Invalidate()
            End Set
        End Property

        <Category("AllaVo Properties")>
        <Description("Sets the panel's shadow color.")>
        Public Overridable Property ShadowColor As Color
            Get
                Return _shadowColor
            End Get
            Set(value As Color)
                _shadowColor = value
                Me.Invalidate()
            End Set
        End Property

        <Category("AllaVo Properties")>
        <Description("Sets the panel's bevel style.")>
        Public Overridable Property Style As BevelStyles
            Get
                Return _style
            End Get
            Set(value As BevelStyles)
                _style = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Has no Invalidate of its own; it reassigns PanelColor2, whose setter resyncs the colors
        ''' and invalidates. Going to Solid copies the start color into the end; going to Gradient
        ''' reassigns the current end color, so after a Solid period both colors stay equal until
        ''' PanelColor2 is set again.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the color fill style to be used when rendering the shadow panel.")>
        Public Overridable Property FillStyle As FillStyles
            Get
                Return _fillStyle
            End Get
            Set(value As FillStyles)
                _fillStyle = value
                If value = FillStyles.Solid Then
                    PanelColor2 = _startColor
                ElseIf value = FillStyles.Gradient Then
                    PanelColor2 = _endColor
                End If
            End Set
        End Property

        ''' <summary>
        ''' Chooses both the shadow rectangle in DrawShadow and the panel rectangle in OnPaint.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the panel's bevel style.")>
        Public Overridable Property ShadowStyle As ShadowStyles
            Get
                Return _shadowStyle
            End Get
            Set(value As ShadowStyles)
                _shadowStyle = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Cast straight to LinearGradientMode when painting, which relies on GradientModes keeping
        ''' that enumeration's member order.
        ''' </summary>
        <Category("AllaVo Properties")>
        <Description("Sets the background gradient mode.")>
        Public Overridable Property GradientMode As GradientModes
            Get
                Return _gradientMode
            End Get
            Set(value As GradientModes)
                _gradientMode = value
                Me.Invalidate()
            End Set
        End Property
#End Region

#Region " Designer Support"
        ''' <summary>
        '''     Designer to support control actions.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DebuggerStepThrough()>
        <PermissionSet(SecurityAction.Demand, Name:="FullTrust")>
        Public Class Designer
            Inherits ParentControlDesigner
            ''' <summary>
            ''' Built on the first read of ActionLists and reused for every later read.
            ''' </summary>
            Private _actionLists As DesignerActionListCollection

            Public Sub New()
                Me.AutoResizeHandles = True
            End Sub

            ''' <summary>
            ''' Allows moving and resizing from all four sides; ParentControlDesigner as the base
            ''' lets controls be dropped inside the panel at design time.
            ''' </summary>
            Public Overrides ReadOnly Property SelectionRules As SelectionRules
                Get
                    Return SelectionRules.Visible Or SelectionRules.Moveable Or SelectionRules.BottomSizeable Or
                           SelectionRules.TopSizeable Or SelectionRules.LeftSizeable Or SelectionRules.RightSizeable
                End Get
            End Property

            Public Overrides ReadOnly Property ActionLists As DesignerActionListCollection
                Get
                    If _actionLists Is Nothing Then _actionLists = New DesignerActionListCollection(New DesignerActionList() _
                        {New ControlDesignerActionList(Component)})
                    Return _actionLists
                End Get
            End Property
        End Class

        ''' <summary>
        '''     Controls designer for the property pages for Shadow Panel Properties
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DebuggerStepThrough()>
        Public Class ControlDesignerActionList
            Inherits DesignerActionList
            Private designerActionUISvc As DesignerActionUIService = Nothing

            Private control As ShadowPanel

            Public Sub New(ByVal component As IComponent)
                MyBase.New(component)
                ' Direct cast, so the action list must be created for a ShadowPanel or the
                ' constructor throws InvalidCastException.
                Me.control = CType(component, ShadowPanel)
                Me.designerActionUISvc =
                    CType(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
                ' Keeps the smart-tag panel from opening by itself when the control is added; the
                ' user opens it from the glyph.
                AutoShow = False
            End Sub

            Friend Shared Function GetPropertyDescriptor(ByVal component As IComponent,
                                                         ByVal propertyName As String) As PropertyDescriptor
                ' The string indexer returns Nothing when no property has that exact name, so a
                ' misspelled name fails later, where the descriptor is used.
                Return TypeDescriptor.GetProperties(component)(propertyName)
            End Function

            Friend Shared Function GetDesignerHost(component As IComponent) As IDesignerHost
                ' Needs a sited component; outside a designer component.Site is Nothing and this
                ' call throws.
                Return CType(component.Site.GetService(GetType(IDesignerHost)), IDesignerHost)
            End Function

            Friend Shared Function GetChangeService(ByVal component As IComponent) As IComponentChangeService
                Return CType(component.Site.GetService(GetType(IComponentChangeService)), IComponentChangeService)
            End Function

            ''' <summary>
            ''' Routes a property change through the designer instead of assigning it directly: the
            ''' changing and changed notifications let the designer mark the form modified and
            ''' serialize the new value, and the transaction makes the change one undo step. The
            ''' descriptor, change service and transaction are obtained before the Try, so an
            ''' unsited component throws to the caller.
            ''' </summary>
            Friend Shared Sub SetValue(ByVal component As IComponent, ByVal propertyName As String,
                                       ByVal value As Object)
                Dim propertyDescriptor As PropertyDescriptor = GetPropertyDescriptor(component, propertyName)
                Dim componentChangeService As IComponentChangeService = GetChangeService(component)
                Dim transaction As DesignerTransaction = GetDesignerHost(component).CreateTransaction()

                Try
                    componentChangeService.OnComponentChanging(component, propertyDescriptor)
                    propertyDescriptor.SetValue(component, value)
                    componentChangeService.OnComponentChanged(component, propertyDescriptor, Nothing, Nothing)
                    transaction.Commit()
                    ' Clearing the variable after Commit is what stops the Finally block from
                    ' cancelling a committed change; an exception earlier in the Try is caught and
                    ' leaves it set, so the Finally cancels the transaction.
                    transaction = Nothing
                Catch exception As Exception
                Finally
                    If transaction IsNot Nothing Then transaction.Cancel()
                End Try
            End Sub

            ''' <summary>
            ''' Each property item is listed under the header whose text matches its category
            ''' string. Its first argument must name a public property of this action list, which
            ''' the smart-tag panel reads and writes by name, and its description comes from the
            ''' ShadowPanel property of the same name; a name ShadowPanel lacks makes
            ''' GetPropertyDescriptor return Nothing and the Description read throw.
            ''' </summary>
            Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
                Return New DesignerActionItemCollection _
                    From {
                        New DesignerActionHeaderItem(
                            "Common Tasks"),
                        New DesignerActionHeaderItem("Appearance"),
                        New DesignerActionPropertyItem(
                            "Dock",
                            "Dock:",
                            "Common Tasks", GetPropertyDescriptor(Me.Component, "Dock").Description),
                        New DesignerActionPropertyItem(
                            "PanelColor",
                            "PanelColor:",
                            "Common Tasks", GetPropertyDescriptor(Me.Component, "PanelColor").Description),
                        New DesignerActionPropertyItem(
                            "ShadowColor",
                            "ShadowColor:",
                            "Common Tasks", GetPropertyDescriptor(Me.Component, "ShadowColor").Description),
                        New DesignerActionPropertyItem(
                            "ShadowDepth",
                            "ShadowDepth:",
                            "Common Tasks", GetPropertyDescriptor(Me.Component, "ShadowDepth").Description),
                        New DesignerActionPropertyItem(
                            "ShadowStyle",
                            "ShadowStyle:",
                            "Common Tasks", GetPropertyDescriptor(Me.Component, "ShadowStyle").Description),
                        New DesignerActionPropertyItem(
                            "BorderRadius",
                            "BorderRadius:",
                            "Appearance", GetPropertyDescriptor(Me.Component, "BorderRadius").Description),
                        New DesignerActionPropertyItem(
                            "BorderThickness",
                            "BorderThickness:",
                            "Appearance", GetPropertyDescriptor(Me.Component, "BorderThickness").Description),
                        New DesignerActionPropertyItem(
                            "BorderColor",
                            "BorderColor:",
                            "Appearance", GetPropertyDescriptor(Me.Component, "BorderColor").Description),
                        New DesignerActionPropertyItem(
                            "PanelColor2",
                            "PanelColor2:",
                            "Appearance", GetPropertyDescriptor(Me.Component, "PanelColor2").Description),
                        New DesignerActionPropertyItem(
                            "FillStyle",
                            "FillStyle:",
                            "Appearance", GetPropertyDescriptor(Me.Component, "FillStyle").Description),
                        New DesignerActionPropertyItem(
                            "GradientMode",
                            "GradientMode:",
                            "Appearance", GetPropertyDescriptor(Me.Component, "GradientMode").Description),
                        New DesignerActionPropertyItem(
                            "Style",
                            "Style:",
                            "Appearance", GetPropertyDescriptor(Me.Component, "Style").Description)}
            End Function

            ''' <summary>
            ''' Each property below reads straight from the control but writes through SetValue, so
            ''' smart-tag edits are recorded by the designer; the string passed must match the
            ''' ShadowPanel property name exactly.
            ''' </summary>
            Public Property Dock() As System.Windows.Forms.DockStyle
                Get
                    Return control.Dock
                End Get
                Set(value As System.Windows.Forms.DockStyle)
                    SetValue(control, "Dock", value)
                End Set
            End Property

            Public Property BorderThickness As Integer
                Get
                    Return control.BorderThickness
                End Get
                Set(value As Integer)
                    SetValue(control, "BorderThickness", value)
                End Set
            End Property

            Public Property BorderRadius As Integer
                Get
                    Return control.BorderRadius
                End Get
                Set(value As Integer)
                    SetValue(control, "BorderRadius", value)
                End Set
            End Property

            Public Property ShadowDepth As Integer
                Get
                    Return control.ShadowDepth
                End Get
                Set(value As Integer)
                    SetValue(control, "ShadowDepth", value)
                End Set
            End Property

            Public Property ShadowColor As Color
                Get
                    Return control.ShadowColor
                End Get
                Set(value As Color)
                    SetValue(control, "ShadowColor", value)
                End Set
            End Property

            Public Property BorderColor As Color
                Get
                    Return control.BorderColor
                End Get
                Set(value As Color)
                    SetValue(control, "BorderColor", value)
                End Set
            End Property

            Public Property PanelColor As System.Drawing.Color
                Get
                    Return control.PanelColor
                End Get
                Set(value As System.Drawing.Color)
                    SetValue(control, "PanelColor", value)
                End Set
            End Property

            Public Property PanelColor2 As Color
                Get
                    Return control.PanelColor2
                End Get
                Set(value As Color)
                    SetValue(control, "PanelColor2", value)
                End Set
            End Property

            Public Property Style As BevelStyles
                Get
                    Return control.Style
                End Get
                Set(value As BevelStyles)
                    SetValue(control, "Style", value)
                End Set
            End Property

            Public Property FillStyle As FillStyles
                Get
                    Return control.FillStyle
                End Get
                Set(value As FillStyles)
                    SetValue(control, "FillStyle", value)
                End Set
            End Property

            Public Property ShadowStyle As ShadowStyles
                Get
                    Return control.ShadowStyle
                End Get
                Set(value As ShadowStyles)
                    SetValue(control, "ShadowStyle", value)
                End Set
            End Property

            Public Property GradientMode As GradientModes
                Get
                    Return control.GradientMode
                End Get
                Set(value As GradientModes)
                    SetValue(control, "GradientMode", value)
                End Set
            End Property
        End Class
#End Region

#Region " Methods "
        ''' <summary>
        '''     Draw shadow.
        ''' </summary>
        Private Sub DrawShadow(ByVal graphics As Graphics)
            ' An exception anywhere in the method is caught and the frame is painted without a
            ' shadow.
            Try
                Dim rect As New Rectangle

                ' With the default 300 by 230 and depth 5: ForwardDiagonal gives (15,15,285,215),
                ' shifted down-right by the depth plus 10; Surrounded covers the whole control,
                ' (0,0,300,230); Dropped gives (5,0,290,230), narrowed by the depth on each side.
                ' A value outside these cases leaves an empty 0,0,0,0 rectangle.
                Select Case _shadowStyle
                    Case ShadowStyles.ForwardDiagonal
                        rect = New Rectangle(ShadowDepth + _sh, ShadowDepth + _sh, Width - ShadowDepth - _sh,
                                             Height - ShadowDepth - _sh)
                    Case ShadowStyles.Surrounded
                        rect = New Rectangle(0, 0, Width, Height)
                    Case ShadowStyles.Dropped
                        rect = New Rectangle(_shadowDepth, 0, Width - 2 * _shadowDepth, Height)
                End Select

                ' The If operator builds only the path it keeps, which is disposed with the
                ' brush. The extra True argument is passed only for Dropped. CShort throws
                ' OverflowException for a radius above 32767, and the handler below turns that
                ' into no shadow.
                Using drawF As Drawing2D.GraphicsPath =
                        If(_shadowStyle = ShadowStyles.Dropped,
                           RoundedRectangle.DrawRoundedRectanglePath(rect, CShort(_borderRadius), True),
                           RoundedRectangle.DrawRoundedRectanglePath(rect, CShort(_borderRadius))),
                      brush As New PathGradientBrush(drawF)
                    ' The center comes from width and height only; for the Surrounded rectangle at
                    ' the origin that is the true middle, 150,115 at default size.
                    brush.CenterPoint = New PointF(CSng(rect.Width / 2),
                                                   CSng(rect.Height / 2))
                    ' A single surround color for the whole outline fades the shadow color out to
                    ' fully transparent at the path edge.
                    brush.SurroundColors = New Color() {Color.Transparent}
                    brush.CenterColor = _shadowColor
                    graphics.FillPath(brush, drawF)
                    ' Second pass: FocusScales spreads the full center color over an inner copy of
                    ' the path scaled to 95% of the width and 85% of the height, so this layer is
                    ' solid inside and fades only near the outline, painted over the softer first
                    ' pass.
                    brush.FocusScales = New PointF(0.95F, 0.85F)
                    graphics.FillPath(brush, drawF)
                End Using
            Catch exception As Exception
            End Try
        End Sub

        ''' <summary>
        '''     Draw the colored rectangle
        ''' </summary>
        Private Sub DrawRectangle(ByVal graphics As Graphics, rectangle As Rectangle)
            ' Fills the whole rounded rectangle in the border color, then insets by the border
            ' width and fills the background over it, leaving only a border-width ring of border
            ' color. Both fills share one Try, so a failure in the first also skips the second.
            Try
                'Border
                Using solidBrush As New SolidBrush(_borderColor)
                    RoundedRectangle.DrawFilledRoundedRectangle(graphics, solidBrush, rectangle,
                                CShort(_borderRadius)).Dispose()
                End Using

                'Background
                rectangle.Inflate(-_borderWidth, -_borderWidth)
                Using gradientBrush As LinearGradientBrush =
                          New LinearGradientBrush(rectangle, _startColor, _endColor, CType(GradientMode, LinearGradientMode))
                    RoundedRectangle.DrawFilledRoundedRectangle(graphics, gradientBrush, rectangle,
                                CShort(_borderRadius)).Dispose()
                End Using
            Catch exception As Exception
            End Try
        End Sub

#Region " Lowered/Raised/Flat Styles "
        ''' <summary>
        ''' Assigned by DrawRectangleLowered or DrawRectangleRaised just before DrawEdges reads the
        ''' two edge colors, so these fields carry state between those calls within one paint.
        ''' </summary>
        Private _mainColor As Color
        Private _edgeColor1 As Color
        Private _edgeColor2 As Color
        ''' <summary>
        '''     Draw lowered rectangle.
        ''' </summary>
        Private Sub DrawRectangleLowered(ByVal graphics As Graphics, ByVal rect As Rectangle)
            Try
                ' IIf returns Object, hence the CType; both branches are plain fields, so
                ' evaluating both is harmless. Lowered takes the less saturated color, e.g. start
                ' saturation 0.8 and end 0.3 selects the end color.
                _mainColor = CType(IIf(_endColor.GetSaturation() <=
                                       _startColor.GetSaturation(), _endColor, _startColor), Color)

                ' The dark color lands at the top-left and the light one at the bottom-right of
                ' DrawEdges' ForwardDiagonal brush, giving a sunken look.
                _edgeColor1 = ControlPaint.Dark(_mainColor)
                _edgeColor2 = ControlPaint.Light(_mainColor)

                ' DrawEdges fills the full rectangle with the edge gradient; the inset background
                ' then covers all of it but a border-width ring.
                DrawEdges(graphics, rect)
                rect.Inflate(-_borderWidth, -_borderWidth)
                DrawPanelStyled(graphics, rect)
            Catch exception As Exception
            End Try
        End Sub

        ''' <summary>
        '''     Draw raised rectangle.
        ''' </summary>
        Private Sub DrawRectangleRaised(ByVal graphics As Graphics, ByVal rect As Rectangle)
            Try
                _mainColor = CType(IIf(_endColor.GetSaturation() >=
                                       _startColor.GetSaturation(), _endColor, _startColor), Color)

                ' Raised lights the start color and darkens the end color, so the top-left edge is
                ' lit and the bottom-right shaded along the ForwardDiagonal brush.
                _edgeColor1 = ControlPaint.Light(_startColor)
                _edgeColor2 = ControlPaint.Dark(_endColor)

                DrawEdges(graphics, rect)
                rect.Inflate(-_borderWidth, -_borderWidth)
                DrawPanelStyled(graphics, rect)
            Catch exception As Exception
            End Try
        End Sub
#End Region

        ''' <summary>
        '''     Draw border edges.
        ''' </summary>
        Protected Overridable Sub DrawEdges(ByVal graphics As Graphics, ByRef edgeRectangle As Rectangle)
            ' Fills edgeRectangle with a ForwardDiagonal gradient from _edgeColor1 at the top-left
            ' to _edgeColor2 at the bottom-right; edgeRectangle is passed ByRef but is not changed
            ' here.
            Try
                Dim uberRect As Rectangle = edgeRectangle
                ' The brush rectangle is one pixel larger on each side, so the gradient's end
                ' colors fall just outside the filled shape and a zero-size edge rectangle still
                ' gives a valid brush.
                uberRect.Inflate(1, 1)
                Dim blendTransform As Blend = New Blend()

                ' A radius of 150 or more uses a six-point ramp whatever the Style. Each factor is
                ' the share of the end color at that position: 0 is pure _edgeColor1, 1 is pure
                ' _edgeColor2.
                If BorderRadius >= 150 Then
                    blendTransform.Positions = New Single() {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 1.0F}
                    blendTransform.Factors = New Single() {0.0F, 0.0F, 0.2F, 0.4F, 1.0F, 1.0F}
                Else
                    ' Lowered climbs to 0.6 by the middle, then jumps to 0.99 between 0.49 and
                    ' 0.52, a near-hard split along the diagonal; Raised keeps the start color up
                    ' to 0.45. Flat sets no positions and keeps the default ramp; within this
                    ' class DrawEdges is called only for Lowered and Raised.
                    Select Case Style
                        Case BevelStyles.Lowered
                            blendTransform.Positions = New Single() {0.0F, 0.49F, 0.52F, 1.0F}
                            blendTransform.Factors = New Single() {0.0F, 0.6F, 0.99F, 1.0F}
                        Case BevelStyles.Raised
                            blendTransform.Positions = New Single() {0.0F, 0.45F, 0.51F, 1.0F}
                            blendTransform.Factors = New Single() {0.0F, 0.0F, 0.2F, 1.0F}
                    End Select
                End If

                Using solidBrush As New LinearGradientBrush(uberRect, _edgeColor1,
                                                            _edgeColor2,
                                                            System.Drawing.Drawing2D.LinearGradientMode _
                                                                .ForwardDiagonal)
                    solidBrush.Blend = blendTransform
                    RoundedRectangle.DrawFilledRoundedRectangle(graphics, solidBrush, edgeRectangle,
                                CShort(_borderRadius)).Dispose()
                End Using
            Catch exception As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Fills the inset background for the beveled styles with the same start-to-end gradient
        ''' the Flat style uses.
        ''' </summary>
        Protected Overridable Sub DrawPanelStyled(graphics As Graphics, rectangle As Rectangle)
            Try
                Using gradientBrush As LinearGradientBrush =
                          New LinearGradientBrush(rectangle, _startColor, _endColor, CType(GradientMode, LinearGradientMode))
                    RoundedRectangle.DrawFilledRoundedRectangle(graphics, gradientBrush, rectangle,
                                CShort(_borderRadius)).Dispose()
                End Using
            Catch exception As Exception
            End Try
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Try
                Dim rectangle As New Rectangle

                ' The shadow is drawn first so the panel paints over it.
                If _shadowDepth > 0 Then DrawShadow(e.Graphics)
                Select Case _shadowStyle
                    Case ShadowStyles.ForwardDiagonal
                        ' At 300 by 230 with depth 5 and border 1: ForwardDiagonal gives
                        ' (0,0,294,224), leaving the depth at right and bottom for the offset
                        ' shadow; Surrounded gives (5,6,289,219), its top also moved down by the
                        ' border width; Dropped gives (0,0,299,219).
                        rectangle = New Rectangle(0, 0, Width - _shadowDepth - 1, Height - _shadowDepth - 1)
                    Case ShadowStyles.Surrounded
                        rectangle = New Rectangle(ShadowDepth, _shadowDepth + _borderWidth,
                                                  Width - 2 * ShadowDepth - 1, Height - 2 * ShadowDepth - 1)
                    Case ShadowStyles.Dropped
                        rectangle = New Rectangle(0, 0, Width - 1, Height - 2 * ShadowDepth - 1)
                End Select

                Select Case Style
                    Case BevelStyles.Lowered
                        DrawRectangleLowered(e.Graphics, rectangle)
                        Exit Select
                    Case BevelStyles.Raised
                        DrawRectangleRaised(e.Graphics, rectangle)
                        Exit Select
                    Case BevelStyles.Flat
                        DrawRectangle(e.Graphics, rectangle)
                        Exit Select
                End Select
            Catch exception As Exception
            End Try
            ' Called outside the Try so Paint event handlers still run when the custom drawing
            ' fails.
            MyBase.OnPaint(e)
        End Sub
#End Region

#Region " Enumerations "
        ''' <summary>
        ''' Selects which routine OnPaint calls; Flat, the default, is the one that skips DrawEdges.
        ''' </summary>
        Public Enum BevelStyles
            Lowered
            Raised
            Flat
        End Enum

        ''' <summary>
        ''' Affects only how PanelColor, PanelColor2 and FillStyle keep the two colors in step;
        ''' painting always uses a two-color linear gradient, which is uniform when the colors are
        ''' equal.
        ''' </summary>
        Public Enum FillStyles
            Solid
            Gradient
        End Enum

        ''' <summary>
        ''' Values are cast directly to LinearGradientMode, so these members must stay in its order:
        ''' Horizontal 0, Vertical 1, ForwardDiagonal 2, BackwardDiagonal 3.
        ''' </summary>
        Public Enum GradientModes
            Horizontal
            Vertical
            ForwardDiagonal
            BackwardDiagonal
        End Enum

        ''' <summary>
        ''' A new member needs a case in both DrawShadow and OnPaint; otherwise both the shadow and
        ''' the panel rectangles stay empty.
        ''' </summary>
        Public Enum ShadowStyles
            ForwardDiagonal
            Surrounded
            Dropped
        End Enum
#End Region

    End Class

End Namespace
