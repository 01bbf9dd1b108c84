' Builds a toolbar button from one image by painting four state bitmaps in UpdateImage: plain,
' hover, underline and underline-pressed. Each is the image centred in a square padded by 4
' pixels, widened with a down arrow for flyout commands. The constructor must set m_CommandSize
' and m_IsFlyoutCommand before UpdateImage reads them, and must run UpdateImage before the draw
' component and collider use bitmap 0. ChangeState swaps the displayed bitmap, and
' GetViewportPosition derives screen placement from a parent Toolbar.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs

    Public Class ToolbarButton
        Inherits SceneEngine.SceneObject

        Public Sub New(Image As Drawing.Image, ByVal isFlyout As Boolean,
                       Optional ByVal ClickAction As ClickActionComponent.ClickActionDelegate = Nothing)
            ' The square's side is the larger image dimension plus 4, leaving room for the two
            ' border rings; a 16×16 image gives 20.
            m_CommandSize = Math.Max(Image.Height, Image.Width) + 4
            m_IsFlyoutCommand = isFlyout

            UpdateImage(Image)

            Dim GLDraw = CreateComponent(Of SceneEngine.IGLDrawComponent)()
            Dim render = CreateComponent(Of SceneEngine.Render3D)()

            CreateComponent(Of ViewStateComponent)()

            If ClickAction IsNot Nothing Then
                CreateComponent(Of ClickActionComponent).LeftClickAction = ClickAction
            End If

            ' Component's initialisation
            CreateComponent(Of SceneEngine.SelectionComponent)()
            Dim collider = CreateCollider(Of SceneEngine.PriorityBoxCollider)()
            ' The hit box covers the whole state-0 bitmap, so for a flyout it includes the arrow
            ' strip.
            collider.AABB = New Eagle.AxisAlignBox(0, 0, 0, m_Bitmap.Item(0).largeur, m_Bitmap.Item(0).hauteur, 0)
            GLDraw.IGLDraw = m_Bitmap.Item(0)

        End Sub ' New

        Public ReadOnly Property Size As Drawing.Size
            Get
                ' Reports the plain-state bitmap, whose width includes the flyout strip when there
                ' is one.
                Return New Drawing.Size(m_Bitmap.Item(0).largeur, m_Bitmap.Item(0).hauteur)
            End Get
        End Property ' Size

        ''' <summary>
        ''' Indexes 0 to 3 select plain, hover, underline and underline-pressed, in the order
        ''' UpdateImage adds them. Other indexes make List.Item throw ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub ChangeState(index As Integer)
            MyBase.GetComponent(Of SceneEngine.IGLDrawComponent).IGLDraw = m_Bitmap.Item(index)
        End Sub ' ChangeState

        ''' <summary>
        ''' Fully transparent black used to clear the canvas, so alpha 0 later marks background,
        ''' whether the canvas or the image left it clear.
        ''' </summary>
        Private _TransparentColor As Drawing.Color = Drawing.Color.FromArgb(0, 0, 0, 0)

        Private _UnderlineImageBorderColor As Drawing.Color = Drawing.Color.FromArgb(159, 160, 162)

        Private _CheckedImageBorderColor As Drawing.Color = Drawing.Color.FromArgb(64, 64, 65)

        ''' <summary>
        ''' Fills the hover background and also colours the flyout arrow, which every state copies
        ''' from the base canvas.
        ''' </summary>
        Private _CheckedImageBackColor As Drawing.Color = Drawing.Color.FromArgb(164, 164, 165)

        Private _UnderlineCheckedImageBorderColor As Drawing.Color = Drawing.Color.FromArgb(121, 124, 127)

        Private _UnderlineCheckedImageBackColor As Drawing.Color = Drawing.Color.FromArgb(202, 203, 203)

        Private m_CommandSize As Integer

        Private m_Key As String = ""
        Private m_IsCommand As Boolean = False
        Public Property IsChecked As Boolean = False
        Private m_IsFlyoutCommand As Boolean = False
        Private m_MouseUp As Boolean = False

        Private m_Bitmap As List(Of ELVENOVueLib.EFIGLBitmap) = Nothing

        Private Sub UpdateImage(Image As Drawing.Image)

            Dim GLBitmap As ELVENOVueLib.EFIGLBitmap = Nothing
            Dim Bmap As Drawing.Bitmap = Nothing
            Dim DrawStateBmap As Drawing.Bitmap = Nothing
            Dim commandWidth As Integer = m_CommandSize
            Dim commandHeight As Integer = m_CommandSize
            Dim imageHeight As Integer = 0
            Dim imageWidth As Integer = 0
            Dim i, j As Integer
            Dim col As New Drawing.Color

            m_Bitmap = New List(Of ELVENOVueLib.EFIGLBitmap)

            ' A flyout adds m_CommandSize / 2.5 columns on the right for the arrow, rounded back
            ' to Integer. A size of 20 gives width 28, and a size of 28 gives 28 + 11.2 → 39.
            If m_IsFlyoutCommand Then commandWidth += m_CommandSize / 2.5

            ' Because of the +4 padding the image always fits, so these equal the image's own size
            ' and the copy loop stays inside the canvas.
            imageHeight = Math.Min(Image.Height, m_CommandSize)
            imageWidth = Math.Min(Image.Width, m_CommandSize)

            DrawStateBmap = New Drawing.Bitmap(commandWidth, commandHeight)


            For i = 0 To commandWidth - 1
                For j = 0 To commandHeight - 1
                    DrawStateBmap.SetPixel(i, j, _TransparentColor)
                Next
            Next

            ' Centres the image in the square part. / is floating division rounded back to
            ' Integer: (20 − 16) / 2 = 2, while an odd gap such as 7 / 2 = 3.5 rounds to 4.
            Dim shiftX As Integer = (m_CommandSize - imageWidth) / 2
            Dim shiftY As Integer = (m_CommandSize - imageHeight) / 2

            ' The image must actually be a Bitmap; other Image kinds make this cast throw
            ' InvalidCastException.
            Bmap = CType(Image, Drawing.Bitmap)

            For i = 0 To imageWidth - 1
                For j = 0 To imageHeight - 1
                    col = Bmap.GetPixel(i, j)
                    DrawStateBmap.SetPixel(shiftX + i, shiftY + j, col)
                Next
            Next

            If m_IsFlyoutCommand Then
                ' Draw the arrow down
                Dim arrowHeigth = imageWidth / 10
                For j = 0 To arrowHeigth
                    For i = -j To j
                        DrawStateBmap.SetPixel(commandWidth - m_CommandSize / 5 + i, commandHeight / 2 - j, _CheckedImageBackColor)
                    Next
                Next
            End If


            GLBitmap = New ELVENOVueLib.EFIGLBitmap
            GLBitmap.Priorite = 10
            GLBitmap.setPosition(0, 0, 0)
            ' State 0 is the plain centred image and arrow on a transparent background.
            GLBitmap.Picture = GARLERIX.NetTools.ConvertImage.ConvertToIPictureDisp(DrawStateBmap)

            m_Bitmap.Add(GLBitmap)
            GLBitmap.Priorite = 100

            ' Mise en survol
            Bmap = DrawStateBmap.Clone
            ' Hover bitmap: an outer 1-pixel ring in _CheckedImageBorderColor, then a white ring
            ' whose alpha falls with j. Inside the image square, pixels are filled or blended with
            ' _CheckedImageBackColor. Columns from m_CommandSize on, the flyout strip, are left as
            ' copied apart from the rings.
            For i = 0 To commandWidth - 1
                For j = 0 To commandHeight - 1
                    If i < 1 Or j < 1 Or i > commandWidth - 2 Or j > commandHeight - 2 Then
                        Bmap.SetPixel(i, j, _CheckedImageBorderColor)
                    ElseIf i < 2 Or j < 2 Or i > commandWidth - 3 Or j > commandHeight - 3 Then
                        ' For commandHeight 20, row 1 gets alpha 255 − 12.75 ≈ 242 and row 18 gets
                        ' 255 − 229.5 = 25.5, rounded to 26.
                        Bmap.SetPixel(i, j, Drawing.Color.FromArgb(255 - (255 * j) / commandHeight, 255, 255, 255))
                    ElseIf i < m_CommandSize Then
                        col = Bmap.GetPixel(i, j)
                        If col.A = 0 Then
                            Bmap.SetPixel(i, j, _CheckedImageBackColor)
                        Else
                            ' Blends the image pixel over the back colour by its alpha a: each
                            ' channel becomes (255 − a)/255 · back + a/255 · channel, so a = 255
                            ' keeps the image colour. With a = 128, red 0 over red 164 gives about
                            ' 82, and the alpha result is 127 + 128·128/255 ≈ 191.
                            col = Drawing.Color.FromArgb((255 - col.A) / 255 * _CheckedImageBackColor.A + (col.A / 255) * col.A,
                                                         (255 - col.A) / 255 * _CheckedImageBackColor.R + (col.A / 255) * col.R,
                                                         (255 - col.A) / 255 * _CheckedImageBackColor.G + (col.A / 255) * col.G,
                                                         (255 - col.A) / 255 * _CheckedImageBackColor.B + (col.A / 255) * col.B)
                            Bmap.SetPixel(i, j, col)
                        End If
                    End If
                Next
            Next

            If m_IsFlyoutCommand Then
                For j = 1 To commandHeight - 2
                    ' Draws a vertical separator at column m_CommandSize, between the image square
                    ' and the arrow strip, inside the top and bottom rings.
                    Bmap.SetPixel(m_CommandSize, j, _CheckedImageBorderColor)
                Next
            End If


            GLBitmap = New ELVENOVueLib.EFIGLBitmap
            GLBitmap.Priorite = 10
            GLBitmap.setPosition(0, 0, 0)
            GLBitmap.Picture = GARLERIX.NetTools.ConvertImage.ConvertToIPictureDisp(Bmap)
            ' Each clone is disposed as soon as its picture has been made from it.
            Bmap.Dispose()

            m_Bitmap.Add(GLBitmap)
            GLBitmap.Priorite = 100

            ' Underline
            Bmap = DrawStateBmap.Clone
            ' Underline bitmap: a border in _UnderlineImageBorderColor and a white ring fading
            ' only partly (from 255 to about 140 at height 20). There is no interior fill, so the
            ' image keeps its transparent background.
            For i = 0 To commandWidth - 1
                For j = 0 To commandHeight - 1
                    If i < 1 Or j < 1 Or i > commandWidth - 2 Or j > commandHeight - 2 Then
                        Bmap.SetPixel(i, j, _UnderlineImageBorderColor)
                    ElseIf i < 2 Or j < 2 Or i > commandWidth - 3 Or j > commandHeight - 3 Then
                        Bmap.SetPixel(i, j, Drawing.Color.FromArgb(255 - (127.5 * j) / commandHeight, 255, 255, 255))
                    End If
                Next
            Next

            If m_IsFlyoutCommand Then
                For j = 1 To commandHeight - 2
                    Bmap.SetPixel(m_CommandSize, j, _UnderlineImageBorderColor)
                Next
            End If


            GLBitmap = New ELVENOVueLib.EFIGLBitmap
            GLBitmap.Priorite = 10
            GLBitmap.setPosition(0, 0, 0)
            GLBitmap.Picture = GARLERIX.NetTools.ConvertImage.ConvertToIPictureDisp(Bmap)
            Bmap.Dispose()

            m_Bitmap.Add(GLBitmap)
            GLBitmap.Priorite = 100

            ' Underline Mise en enfoncé
            Bmap = DrawStateBmap.Clone
            ' Underline-pressed bitmap: the same rings and blending as hover, but using
            ' _UnderlineCheckedImageBorderColor and _UnderlineCheckedImageBackColor.
            For i = 0 To commandWidth - 1
                For j = 0 To commandHeight - 1
                    If i < 1 Or j < 1 Or i > commandWidth - 2 Or j > commandHeight - 2 Then
                        Bmap.SetPixel(i, j, _UnderlineCheckedImageBorderColor)
                    ElseIf i < 2 Or j < 2 Or i > commandWidth - 3 Or j > commandHeight - 3 Then
                        Bmap.SetPixel(i, j, Drawing.Color.FromArgb(255 - (255 * j) / commandHeight, 255, 255, 255))
                    ElseIf i < m_CommandSize Then
                        col = Bmap.GetPixel(i, j)
                        If col.A = 0 Then
                            Bmap.SetPixel(i, j, _UnderlineCheckedImageBackColor)
                        Else
                            col = Drawing.Color.FromArgb((255 - col.A) / 255 * _UnderlineCheckedImageBackColor.A + (col.A / 255) * col.A,
                                                         (255 - col.A) / 255 * _UnderlineCheckedImageBackColor.R + (col.A / 255) * col.R,
                                                         (255 - col.A) / 255 * _UnderlineCheckedImageBackColor.G + (col.A / 255) * col.G,
                                                         (255 - col.A) / 255 * _UnderlineCheckedImageBackColor.B + (col.A / 255) * col.B)
                            Bmap.SetPixel(i, j, col)
                        End If
                    End If
                Next
            Next

            If m_IsFlyoutCommand Then
                For j = 1 To commandHeight - 2
                    Bmap.SetPixel(m_CommandSize, j, _UnderlineCheckedImageBorderColor)
                Next
            End If


            GLBitmap = New ELVENOVueLib.EFIGLBitmap
            GLBitmap.Priorite = 10
            GLBitmap.setPosition(0, 0, 0)
            GLBitmap.Picture = GARLERIX.NetTools.ConvertImage.ConvertToIPictureDisp(Bmap)
            Bmap.Dispose()

            m_Bitmap.Add(GLBitmap)
            GLBitmap.Priorite = 100
            ' Disposed last because all three decorated states were cloned from it.
            DrawStateBmap.Dispose()

        End Sub ' UpdateImage
        ''' <summary>
        ''' Returns (0, 0) when there is no parent or the parent is not a Toolbar. Otherwise it
        ''' takes the toolbar's viewport position and shifts only X by this button's
        ''' Transform.Position.x, so Y comes entirely from the toolbar.
        ''' </summary>
        Public Function GetViewportPosition() As Drawing.Point
            If Parent Is Nothing Then
                Return New Drawing.Point(0, 0)
            End If
            Dim parentToolbar = TryCast(Parent, Toolbar)
            If parentToolbar Is Nothing Then
                Return New Drawing.Point(0, 0)
            End If
            Dim result = parentToolbar.GetViewportPosition
            result.X += Transform.Position.x
            Return result
        End Function ' GetViewportPosition

    End Class ' ToolbarButton

End Namespace ' GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
