' Builds a flat regular polygon with n equal sides, centred on the origin in the Z=0 plane, drawn
' through a CustomMeshComponent and styled by a Render3D. The constructor stores the side count
' and length, builds the outline with CreateMesh and sets default 3D and 2D materials. When
' collidable, it also adds a selection component and a square box collider that encloses the
' circumscribed circle. All of this is skipped when fewer than three sides are requested.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.Eagle.Adapter.ModelGeom
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components.Tags
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    Public Class RegularPolygon : Inherits SceneObject
        Private Shared m_AxisMesh As ELVENOMesh = Nothing

        ''' <summary>
        ''' These defaults are what SideNumber and SideLength report when the constructor gets fewer
        ''' than three sides, because nothing is assigned in that case.
        ''' </summary>
        Private m_SideNumber As Integer = 3
        Private m_SideLength As Double = 20

        Public Property Material As BaseSpecularMaterial
            Get
                ' The null-conditional call returns Nothing when no Render3D exists, as for an
                ' object built with fewer than three sides. The setter skips in the same case.
                Return DirectCast(GetComponent(Of Render3D)(0)?.BaseMaterial, BaseSpecularMaterial)
            End Get
            Set(value As BaseSpecularMaterial)
                If value IsNot Nothing AndAlso GetComponent(Of Render3D)(0) IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial = value
                End If
            End Set
        End Property
        Public ReadOnly Property SideNumber As Integer
            Get
                Return m_SideNumber
            End Get
        End Property
        Public ReadOnly Property SideLength As Double
            Get
                Return m_SideLength
            End Get
        End Property
        Public Sub New(sideNumber As Integer, sideLength As Double, Optional collidable As Boolean = False)
            If sideNumber >= 3 Then
                m_SideNumber = sideNumber
                m_SideLength = sideLength

                CreateComponent(Of CustomMeshComponent)(0).CustomMesh = CreateMesh(sideNumber, sideLength)

                Dim render = CreateComponent(Of Render3D)()
                render.BaseMaterial = New BaseSpecularMaterial With
                    {
                        .Albedo = Color.RGB.FromArgb(255, 50, 50, 50),
                        .Ambient = 0.7,
                        .Diffuse = 0.4,
                        .Specular = 0.9,
                        .Shininess = 0.1,
                        .Opacity = 0.15,
                        .Emission = 0.3,
                        .DepthTest = DepthTestMode.Lessthanorequal
                    }
                render.BaseMaterial2D = New Material2D With
                    {
                        .RedInt = 0,
                        .GreenInt = 0,
                        .BlueInt = 0,
                        .Alpha = 0.95,
                        .Lighting = LightMode.Default,
                        .LineWidth = 1.1,
                        .DepthTest = DepthTestMode.Lessthanorequal
                    }

                'If collidable is activated: add box collider
                If collidable Then
                    CreateComponent(Of SelectionComponent)()
                    Dim collider = CreateCollider(Of BoxCollider)()

                    ' The circumradius is R = s / (2·sin(π/n)). For example, 4 sides of length 10
                    ' give R ≈ 7.07. The ±R box holds the whole circumscribed circle, so it covers
                    ' the polygon at any rotation.
                    Dim circumradius = sideLength / (2 * System.Math.Sin(System.Math.PI / sideNumber))
                    collider.AABB = New AxisAlignBox(-circumradius, -circumradius, 0, circumradius, circumradius, 0)
                End If
            End If
        End Sub


        Public Function CreateMesh(sideNumber As Integer, sideLength As Double) As ELVENOMesh
            Dim customMesh As ELVENOMesh = New ELVENOMeshClass()
            Try
                Dim pline As EFIPLine = Nothing
                Dim ed As ELVENOArrete = Nothing

                Dim circumradius = sideLength / (2 * System.Math.Sin(System.Math.PI / sideNumber))
                ' angle is half the central angle, so vertex k sits at 2·k·angle = 2πk/n on a
                ' circle of radius R, starting at (R, 0).
                Dim angle = System.Math.PI / sideNumber


                pline = New EFIPLineClass()
                ed = New ELVENOArreteClass()
                ed.setDepart(circumradius, 0, 0)
                ed.setFin(circumradius * System.Math.Cos(2 * angle), circumradius * System.Math.Sin(2 * angle), 0)
                pline.AddLast(ed)

                ' The first edge reaches vertex 1, this loop adds vertices 2 to n−1, and the last
                ' edge returns to (R, 0), giving n edges. For n = 3 the loop runs once.
                For sideNum = 2 To sideNumber - 1
                    ed = New ELVENOArreteClass()
                    ed.setFin(circumradius * System.Math.Cos(2 * sideNum * angle), circumradius * System.Math.Sin(2 * sideNum * angle), 0)
                    pline.AddLast(ed)
                Next

                ed = New ELVENOArreteClass()
                ed.setFin(circumradius, 0, 0)
                pline.AddLast(ed)

                Dim axis As ELVENOVecteur = New ELVENOVecteurClass()
                axis.X = 0
                axis.Y = 0
                axis.Z = 1
                ' Turning by angle − π/2 moves the midpoint of the first edge, which lies at π/n,
                ' down to −π/2, so that edge lies flat along the bottom. For n = 4 the turn is
                ' −π/4 and the square's sides are axis-aligned.
                pline.Rotate(axis, angle - System.Math.PI / 2, 0)

                customMesh.FillPLine2D(pline)
                customMesh.UseGLAcceleration = True

            Catch ex As Exception

            End Try

            Return customMesh
        End Function
    End Class
End Namespace
