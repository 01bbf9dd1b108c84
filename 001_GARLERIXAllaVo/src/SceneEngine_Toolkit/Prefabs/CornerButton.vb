' Builds a clickable scene object that can show one of three images, each converted once in the
' constructor into a bitmap placed at the origin. The constructor attaches draw, render,
' fixed-scale, view-facing, viewport-placement, view-state and selection components, adds a click
' component only when an action is passed, and then shows image 0. ChangeState later swaps which
' prepared bitmap the draw component renders. Size and the box collider stay tied to image 0.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components

Namespace SceneEngine_Toolkit.Prefabs

    Public Class CornerButton
        Inherits SceneEngine.SceneObject

        Public ReadOnly Property Size As Drawing.Size
            Get
                ' Read from the state-0 bitmap, so it is only valid after the constructor has
                ' filled m_Bitmap.
                Return New Drawing.Size(m_Bitmap.Item(0).largeur, m_Bitmap.Item(0).hauteur)
            End Get
        End Property ' Size

        ''' <summary>
        ''' Holds the three state bitmaps in argument order, which is the order ChangeState indexes
        ''' them.
        ''' </summary>
        Private m_Bitmap As List(Of ELVENOVueLib.EFIGLBitmap) = Nothing

        Public Sub New(ImageState0 As Drawing.Image,
                       ImageState1 As Drawing.Image,
                       ImageState2 As Drawing.Image,
                       Optional ByVal ClickAction As ClickActionComponent.ClickActionDelegate = Nothing)
            m_Bitmap = New List(Of ELVENOVueLib.EFIGLBitmap)

            Dim BitMap As New ELVENOVueLib.EFIGLBitmap
            BitMap.Priorite = 10
            BitMap.setPosition(0, 0, 0)
            BitMap.Picture = GARLERIX.NetTools.ConvertImage.ConvertToIPictureDisp(ImageState0)
            m_Bitmap.Add(BitMap)

            BitMap = New ELVENOVueLib.EFIGLBitmap
            BitMap.Priorite = 10
            BitMap.setPosition(0, 0, 0)
            BitMap.Picture = GARLERIX.NetTools.ConvertImage.ConvertToIPictureDisp(ImageState1)
            m_Bitmap.Add(BitMap)

            BitMap = New ELVENOVueLib.EFIGLBitmap
            BitMap.Priorite = 10
            BitMap.setPosition(0, 0, 0)
            BitMap.Picture = GARLERIX.NetTools.ConvertImage.ConvertToIPictureDisp(ImageState2)
            m_Bitmap.Add(BitMap)

            Dim GLDraw = CreateComponent(Of SceneEngine.IGLDrawComponent)()
            Dim render = CreateComponent(Of SceneEngine.Render3D)()

            ' Fixed size
            CreateComponent(Of ViewScaledComponent)()

            ' Always faced to the view point
            Dim OrientedComponent = CreateComponent(Of ViewOrientedComponent)()
            OrientedComponent.FixedAxis = ViewOrientedComponent.AxisOriented_e.Z
            OrientedComponent.OrientedAxis = ViewOrientedComponent.AxisOriented_e.Z

            ' ViewportPositionnedComponent
            Dim positionnedComponent = CreateComponent(Of ViewPortPositionnedComponent)()
            ' These settings pin the button to the viewport corner chosen by the two alignments,
            ' kept a BorderOffset of 20 away from the edges.
            positionnedComponent.BorderOffset = 20
            positionnedComponent.HorizontalAlignment = ViewPortPositionnedComponent.Alignment_e.Right
            positionnedComponent.VerticalAlignment = ViewPortPositionnedComponent.Alignment_e.Left

            CreateComponent(Of ViewStateComponent)()

            If ClickAction IsNot Nothing Then
                CreateComponent(Of ClickActionComponent).LeftClickAction = ClickAction
            End If

            ' Component's initialisation
            CreateComponent(Of SceneEngine.SelectionComponent)()
            Dim collider As SceneEngine.BoxCollider = CreateCollider(Of SceneEngine.BoxCollider)()
            ' The hit box runs from the origin to the state-0 largeur and hauteur and is flat in
            ' Z. The other states keep this box even if their images differ in size.
            collider.AABB = New Eagle.AxisAlignBox(0, 0, 0, m_Bitmap.Item(0).largeur, m_Bitmap.Item(0).hauteur, 0)
            GLDraw.IGLDraw = m_Bitmap.Item(0)
        End Sub ' New

        ''' <summary>
        ''' Valid indexes are 0 to 2, matching ImageState0 to ImageState2. Any other index makes
        ''' List.Item throw ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub ChangeState(index As Integer)
            MyBase.GetComponent(Of SceneEngine.IGLDrawComponent).IGLDraw = m_Bitmap.Item(index)
        End Sub ' ChangeState

    End Class ' CornerButton

End Namespace ' GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
