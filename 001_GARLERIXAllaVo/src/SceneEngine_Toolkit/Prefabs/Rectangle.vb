' Builds a flat rectangle centred on the origin in the Z=0 plane. Its outline is a four-edge
' polyline drawn through a CustomMeshComponent and styled by a Render3D that holds both a specular
' 3D material and a 2D line material. The constructor builds the mesh first, then the renderer.
' When collidable, it also adds a selection component and a box collider sized to the rectangle.
' UpdateMesh rebuilds the outline through the same CreateMesh path but leaves the materials and
' the collider untouched.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.Eagle.Adapter.ModelGeom
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components.Tags
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    Public Class Rectangle : Inherits SceneObject
        'The rectangle shape, made of lines and points
        Private Shared m_AxisMesh As ELVENOMesh = Nothing

        Private m_XLength As Integer
        Private m_YLength As Double

        ''' <summary>
        ''' The getter returns the renderer's material as a BaseSpecularMaterial. The setter ignores
        ''' Nothing, so the current material stays in place.
        ''' </summary>
        Public Property Material As BaseSpecularMaterial
            Get
                Return DirectCast(GetComponent(Of Render3D)(0).BaseMaterial, BaseSpecularMaterial)
            End Get
            Set(value As BaseSpecularMaterial)
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial = value
                End If
            End Set
        End Property
        Public Property Material2D As Material2D
            Get
                Return GetComponent(Of Render3D)(0).BaseMaterial2D
            End Get
            Set(value As Material2D)
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial2D = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' The lengths are full side lengths. The mesh and the collider both use half of each, so
        ''' the shape is centred on the local origin.
        ''' </summary>
        Public Sub New(xLength As Double, YLength As Double, Optional collidable As Boolean = False)

            CreateComponent(Of CustomMeshComponent)(0).CustomMesh = CreateMesh(xLength, YLength)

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
                ' The box is flat, with Z running from 0 to 0. For example, xLength 10 and YLength
                ' 4 give X from −5 to 5 and Y from −2 to 2.
                collider.AABB = New AxisAlignBox(-xLength / 2, -YLength / 2, 0, xLength / 2, YLength / 2, 0)
            End If
        End Sub


        Private Function CreateMesh(XLength As Double, YLength As Double) As ELVENOMesh
            Dim customMesh As ELVENOMesh = New ELVENOMeshClass()
            Try
                Dim pline As EFIPLine = Nothing
                Dim ed As ELVENOArrete = Nothing

                Dim dx As Double = XLength / 2
                Dim dy As Double = YLength / 2

                pline = New EFIPLineClass()
                ed = New ELVENOArreteClass()
                ' The corners are visited in the order (−dx,−dy), (dx,−dy), (dx,dy), (−dx,dy) and
                ' back to the start, so the outline is closed. Only the first edge is given an
                ' explicit start point.
                ed.setDepart(-dx, -dy, 0)
                ed.setFin(dx, -dy, 0)
                pline.AddLast(ed)

                ed = New ELVENOArreteClass()
                ed.setFin(dx, dy, 0)
                pline.AddLast(ed)

                ed = New ELVENOArreteClass()
                ed.setFin(-dx, dy, 0)
                pline.AddLast(ed)

                ed = New ELVENOArreteClass()
                ed.setFin(-dx, -dy, 0)
                pline.AddLast(ed)

                customMesh.FillPLine2D(pline)
                customMesh.UseGLAcceleration = True

            Catch ex As Exception

            End Try

            Return customMesh
        End Function

        ''' <summary>
        ''' Replaces the mesh with a new one of the given size, and does nothing when no
        ''' CustomMeshComponent is found. The collider box keeps the size set in the constructor.
        ''' </summary>
        Public Sub UpdateMesh(XLength As Double, YLength As Double)
            Dim meshComp = GetComponent(Of CustomMeshComponent)(0)
            If meshComp IsNot Nothing Then
                meshComp.CustomMesh = CreateMesh(XLength, YLength)
            End If
        End Sub
    End Class
End Namespace
