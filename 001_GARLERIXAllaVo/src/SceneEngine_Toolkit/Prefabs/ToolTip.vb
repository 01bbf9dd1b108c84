' Defines two flat scene prefabs. TruncatedRegularPolygon builds an n-sided regular polygon with
' its corners cut off and fills it into a mesh. It gives the polygon a dark translucent fill with
' black outlines and, on request, a square box collider that encloses it. Wing2D shows the
' predefined Quadrant2D mesh with a white fill and grey outlines and can carry a quadrant
' collider. Both expose their Render3D fill material through a Material property whose setter
' ignores Nothing.
Imports GARLERIX.Eagle
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs

    Public Class TruncatedRegularPolygon
        Inherits SceneEngine.SceneObject


        Public Property Material As SceneEngine.BaseSpecularMaterial
            Get
                ' Null-conditional access returns Nothing when no Render3D exists, which is the
                ' case when the constructor stopped early for fewer than three sides.
                Return Me.GetComponent(Of SceneEngine.Render3D)?.BaseMaterial
            End Get
            Set(value As SceneEngine.BaseSpecularMaterial)
                If value IsNot Nothing AndAlso Me.GetComponent(Of SceneEngine.Render3D) IsNot Nothing Then
                    Me.GetComponent(Of SceneEngine.Render3D).BaseMaterial = value
                End If
            End Set
        End Property
        Private m_SideNumber As Integer
        Public ReadOnly Property SideNumber As Integer
            Get
                Return m_SideNumber
            End Get
        End Property

        Private m_SideLength As Double
        Public ReadOnly Property SideLength As Double
            Get
                Return m_SideLength
            End Get
        End Property

        Private m_TruncatedLength As Double
        Public Sub New(sideNumber As Integer, sideLength As Double, truncatedLength As Double, Optional collidable As Boolean = False)
            m_SideNumber = sideNumber
            m_SideLength = sideLength
            m_TruncatedLength = truncatedLength
            ' Fewer than three sides cannot form a polygon. The object is then left with no mesh,
            ' renderer or collider, though the three fields are still set.
            If sideNumber < 3 Then
                Exit Sub
            End If
            ' No member reassigns CustomMesh afterwards, so the shape is fixed at construction.
            Me.CreateComponent(Of SceneEngine.CustomMeshComponent).CustomMesh = CreateMesh(sideNumber, sideLength, truncatedLength)

            Dim renderComp = Me.CreateComponent(Of SceneEngine.Render3D)()
            'Set and customize the basic BaseMaterial
            Dim colors As Eagle.Color.RGBA = Eagle.Color.RGB.FromArgb(255, 50, 50, 50)
            ' Dark grey fill at Opacity 0.15 with the Keep_Old depth mode. The outline material
            ' below is black at alpha 0.95 with the same depth mode.
            renderComp.BaseMaterial = New SceneEngine.BaseSpecularMaterial() With {.Albedo = colors,
                                                                                   .Ambient = 0.7,
                                                                                   .Diffuse = 0.4,
                                                                                   .Specular = 0.9, _
                                                                                   .Shininess = 0.1,
                                                                                   .Opacity = 0.15,
                                                                                   .Emission = 0.3,
                                                                                   .DepthTest = SceneEngine.DepthTestMode.Keep_Old}

            'Set and customize the line BaseMaterial

            renderComp.BaseMaterial2D = New SceneEngine.Material2D() With {.RedInt = 0,
                                                                           .GreenInt = 0,
                                                                           .BlueInt = 0, _
                                                                           .Alpha = 0.95, _
                                                                           .Lighting = SceneEngine.LightMode.Static_Or_Dynamic_Light,
                                                                           .LineWidth = 1.1, _
                                                                           .DepthTest = SceneEngine.DepthTestMode.Keep_Old}
            If collidable Then
                Me.CreateComponent(Of SceneEngine.SelectionComponent)()
                Dim collider As SceneEngine.BoxCollider = Me.CreateCollider(Of SceneEngine.BoxCollider)()
                ' radius starts as the circumradius R = s / (2 sin(π/n)). The next line turns it,
                ' by the law of cosines at a corner, into the distance from the centre to a cut
                ' point. For n = 4, s = 10, t = 2 it goes from 7.071 to sqrt(50 − 20 + 4) ≈ 5.831.
                Dim radius As Double = m_SideLength / (2 * Math.Sin(Math.PI / sideNumber))
                radius = Math.Sqrt(radius * radius - 2 * radius * truncatedLength * Math.Sin(Math.PI / sideNumber) + truncatedLength * truncatedLength)
                ' Every point of the truncated outline lies within that distance of the centre, so
                ' the square from −radius to +radius encloses the polygon in any rotation.
                collider.AABB = New Eagle.AxisAlignBox(-radius, -radius, 0, radius, radius, 0)
            End If

        End Sub ' New

        Private Shared m_AxisMesh As ELVENOMesh = Nothing

        ''' <summary>
        ''' Traces the outline as 2n edges: one across each cut corner and one along each shortened
        ''' side, with corner i at angle 2πi/n before the final rotation. Any exception is caught,
        ''' and the mesh is returned as it stands at that point.
        ''' </summary>
        Public Function CreateMesh(sideNumber As Integer, sideLength As Double, truncatedLength As Double) As ELVENOMesh
            Dim Mesh As ELVENOMesh = New ELVENOMesh()
            Try
                Dim pline As EFIPLine = Nothing
                Dim ed As ELVENOArrete = Nothing
                Dim AXEROT As ELVENOVecteur
                ''''''''''''''''''''''dessine le TP avec les 2 arrete du haut'''''''''''''''''''
                Dim radius As Double = sideLength / (2 * Math.Sin(Math.PI / sideNumber))
                Dim halfAngle As Double = Math.PI / sideNumber
                ' AdjacentLen and truncatedLength·cos(halfAngle) are the radial and sideways
                ' offsets of a cut point from its corner's ray. OppositeHalfAngle is therefore the
                ' angle between that ray and each cut point: for n = 4, s = 10, t = 2 it is
                ' atan(1.414 / 5.657) ≈ 14.04°.
                Dim AdjacentLen As Double = radius - truncatedLength * Math.Sin(halfAngle)
                Dim HypotenuseLen As Double = Math.Sqrt((radius) * (radius) - 2 * radius * truncatedLength * Math.Sin(halfAngle) + truncatedLength * truncatedLength)
                Dim OppositeHalfAngle As Double = Math.Atan((truncatedLength * Math.Cos(halfAngle)) / AdjacentLen)


                pline = New EFIPLine()
                ed = New ELVENOArrete()
                ' The first edge crosses the cut corner lying on the +X axis, from
                ' −OppositeHalfAngle to +OppositeHalfAngle.
                ed.setDepart(HypotenuseLen * Math.Cos(-OppositeHalfAngle), HypotenuseLen * Math.Sin(-OppositeHalfAngle), 0)
                ed.setFin(HypotenuseLen * Math.Cos(OppositeHalfAngle), HypotenuseLen * Math.Sin(OppositeHalfAngle), 0)
                pline.AddLast(ed)
                ' Each pass adds the shortened side reaching corner i's first cut point, then the
                ' cut across corner i. Only end points are set on these edges.
                For i As Integer = 1 To sideNumber - 1
                    ed = New ELVENOArrete()
                    ed.setFin(HypotenuseLen * Math.Cos(2 * i * halfAngle - OppositeHalfAngle), HypotenuseLen * Math.Sin(2 * i * halfAngle - OppositeHalfAngle), 0)
                    pline.AddLast(ed)
                    ed = New ELVENOArrete()
                    ed.setFin(HypotenuseLen * Math.Cos(2 * i * halfAngle + OppositeHalfAngle), HypotenuseLen * Math.Sin(2 * i * halfAngle + OppositeHalfAngle), 0)
                    pline.AddLast(ed)
                Next i
                ' Closes the outline with the side leading back to the first edge's start point.
                ed = New ELVENOArrete()
                ed.setFin(HypotenuseLen * Math.Cos(-OppositeHalfAngle), HypotenuseLen * Math.Sin(-OppositeHalfAngle), 0)
                pline.AddLast(ed)
                'la rotation se fait dans le sens anti horaire grace a la règle de la main droite
                AXEROT = New ELVENOVecteur()
                AXEROT.X = 0
                AXEROT.Y = 0
                AXEROT.Z = 1

                ' Rotating by halfAngle − π/2 about +Z always centres one side on the −Y axis, so
                ' the bottom edge is horizontal. For n = 4 the corners move from 0°, 90°, 180°,
                ' 270° to −45°, 45°, 135°, 225°.
                pline.Rotate(AXEROT, halfAngle - Math.PI / 2, 0)
                Mesh.FillPLine2D(pline)
                Mesh.UseGLAcceleration = True
            Catch ex As Exception
            End Try
            Return Mesh
        End Function ' CreateMesh

    End Class ' TruncatedRegularPolygon

    Public Class Wing2D
        Inherits SceneEngine.SceneObject

        Public Overrides Function ToString() As String
            ' Produces text such as "Wing2D : {ID:7}" from the object's ID.
            Return "Wing2D : {ID:" & Me.ID & "}"
        End Function

        Public Sub New(Optional collidable As Boolean = False)
            If NetTools.NetToolsMgr.UIImageSizeToUse > 20 Then
                Dim zoom_factor = NetTools.NetToolsMgr.UIImageSizeToUse / 16
            End If

            ' Component's initialisation
            Me.CreateComponent(Of Components.PredefinedMeshComponent)().PredefinedMesh = PredefinedMeshes.PredefinedMesh_e.Quadrant2D

            'Set and customize the basic render
            Dim renderComp = Me.CreateComponent(Of SceneEngine.Render3D)()

            Dim colors As Eagle.Color.RGBA = Eagle.Color.RGB.FromArgb(255, 255, 255, 255)
            ' White fill with Transparency 0.1 and default depth testing. The outline material
            ' below is 0.3 grey at alpha 0.8.
            renderComp.BaseMaterial = New SceneEngine.BaseSpecularMaterial() With {.Albedo = colors,
                                                                                   .Ambient = 0.7,
                                                                                   .Diffuse = 0.4,
                                                                                   .Specular = 0.9,
                                                                                   .Shininess = 0.1,
                                                                                   .Transparency = 0.1,
                                                                                   .Emission = 0.3,
                                                                                   .DepthTest = SceneEngine.DepthTestMode.Default}

            'Set and customize the line basic render material
            renderComp.BaseMaterial2D = New SceneEngine.Material2D() With {.Red = 0.3, .Green = 0.3, .Blue = 0.3, .Alpha = 0.8, .Lighting = SceneEngine.LightMode.Static_Or_Dynamic_Light, .LineWidth = 1.1, .DepthTest = SceneEngine.DepthTestMode.Default}

            If collidable Then
                Me.CreateComponent(Of SceneEngine.SelectionComponent)()
                ' m_bodyRadius is declared below, but VB runs field initialisers before the
                ' constructor body, so Init receives 50 here.
                Me.CreateCollider(Of Colliders.Quadrant2DCollider)().Init(m_bodyRadius)
            End If
        End Sub ' New  


        ''' <summary>
        ''' Radius handed to the quadrant collider. No shown member changes it after construction.
        ''' </summary>
        Dim m_bodyRadius As Double = 50


        Dim m_offsetBase As Double = 0

        Public Property Material As SceneEngine.BaseSpecularMaterial
            Get
                ' Reads Render3D without a null check; this constructor always creates one.
                Return Me.GetComponent(Of SceneEngine.Render3D).BaseMaterial
            End Get
            Set(value As SceneEngine.BaseSpecularMaterial)
                If value IsNot Nothing Then
                    Me.GetComponent(Of SceneEngine.Render3D).BaseMaterial = value
                End If
            End Set
        End Property

    End Class ' Wing2D

End Namespace ' GARLERIX.AllaVo.SceneEngine_Toolkit.Prefabs
