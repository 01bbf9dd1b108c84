' Keeps the scene object pinned at an aligned spot of the viewport: Update turns the alignments,
' BorderOffset and box collider size into a pixel origin, stores it in ViewportPosition, then maps
' it through XForm onto the plane through the scene box centre.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine

Namespace SceneEngine_Toolkit.Components
    Public Class ViewPortPositionnedComponent
        Inherits ViewUpdatableComponent

        ''' <summary>
        ''' Top shares value 1 with Left and Bottom shares 2 with Right, so a Case on Left also
        ''' matches Top and one on Right matches Bottom.
        ''' </summary>
        Public Enum Alignment_e As Integer
            Left = 1
            Top = 1

            Right = 2
            Bottom = 2

            Center = 3
        End Enum

        Public Property BorderOffset As Integer = 10

        Public Property HorizontalAlignment As Alignment_e = Alignment_e.Center


        Public Property VerticalAlignment As Alignment_e = Alignment_e.Left

        Private Shared m_GLTool As New TelvaBex.EFIGLTool

        Private _ViewportPosition As New System.Drawing.Point(0, 0)

        Public ReadOnly Property ViewportPosition As System.Drawing.Point
            Get
                Return Me._ViewportPosition
            End Get
        End Property

        Public Overrides Sub Update(XForm() As Double)
            Dim viewport = m_GLTool.ViewPort

            Dim sens As Eagle.Vect = Vect.UnitZ

            Dim origin As Eagle.Vect

            Dim boxillboard = CType(SceneObjectRef.GetCollider(), BoxCollider)

            Dim width As Double = 0.0
            Dim height As Double = 0.0


            ' Elements 2 and 3 of the viewport array are the horizontal and vertical extents the
            ' alignment is measured against.
            Dim checkx As Integer = viewport(2)
            Dim checky As Integer = viewport(3)

            ' Without a collider, width and height stay 0, so alignment treats the object as a
            ' point.
            If boxillboard IsNot Nothing Then
                width = boxillboard.AABB.XLength
                height = boxillboard.AABB.YLength
            End If


            origin = New Vect()

            Select Case HorizontalAlignment
                Case Alignment_e.Center
                    ' Example: checkx 800 and width 100 give x = 350, centring the box.
                    origin.x = (checkx - width) / 2

                Case Alignment_e.Left
                    ' Example: BorderOffset 10 gives x = 10, whatever the width.
                    origin.x = BorderOffset

                Case Alignment_e.Right
                    origin.x = checkx - width - BorderOffset

            End Select


            Select Case VerticalAlignment
                Case Alignment_e.Center
                    origin.y = (checky - height) / 2

                Case Alignment_e.Left
                    origin.y = height + BorderOffset

                Case Alignment_e.Right
                    origin.y = checky - height - BorderOffset

            End Select

            _ViewportPosition.X = origin.x
            _ViewportPosition.Y = origin.y

            sens.TransformFromXForm(XForm, False)
            sens.Normalize()

            origin.TransformFromXForm(XForm, True)

            Dim objorigin As New Vect((SceneObjectRef.Scene.GetBox().xmin + SceneObjectRef.Scene.GetBox().xmax) / 2, (SceneObjectRef.Scene.GetBox().ymin + SceneObjectRef.Scene.GetBox().ymax) / 2, (SceneObjectRef.Scene.GetBox().zmin + SceneObjectRef.Scene.GetBox().zmax) / 2)
            ' Slides the transformed origin along the view direction onto the plane through the
            ' scene box centre, so its depth follows the scene.
            Eagle_Toolkit.Intersection.ProjectionPointOnPlane(origin, sens, objorigin, origin)
            Transform.Position = origin
        End Sub
    End Class
End Namespace
