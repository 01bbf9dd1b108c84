' Puts an existing ElsaLin mesh into the scene by handing it, cast to IGLDraw, to an
' IGLDrawComponent that sits next to a Render3D. Thin forwarding methods expose the mesh's counts,
' Z extent, colours, line styles, display style and face rings. The Integer and
' System.Drawing.Color overloads convert 0–255 channels into the 0–1 values the mesh takes. When
' collidable, the mesh's ray-intersection acceleration is computed and a box collider is sized
' once from its bounding box.
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.Adapter.ModelGeom
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Components.Tags
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.Colliders
Imports GARLERIX.AllaVo.SceneEngine_Toolkit.PredefinedMeshes
Imports GARLERIX.AllaVo.SceneEngine_Toolkit
Imports GARLERIX.Eagle.SceneEngine
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Wraps an existing ElsaLin. The same object is both drawn and styled, so every style
    ''' call below changes what is shown.
    ''' </summary>
    Public Class StaticMesh
        Inherits SceneObject

        Private m_mesh As ElsaLin
        ''' <summary>
        ''' The member order fixes the numbers 0 to 6 that DisplayStyle exchanges with the mesh, so
        ''' reordering members changes which style is applied.
        ''' </summary>
        Enum StaticMeshDisplayStyle_e
            ShadedWithEdges
            Shaded
            HiddenLinesRemoved
            HiddenLinesVisible
            Wireframe
            MeshWithFins
            Fins
        End Enum

        Public Sub New(mesh As ElsaLin, Optional collidable As Boolean = False)

            ' A null mesh is rejected before any component is created.
            If mesh Is Nothing Then
                Throw New ArgumentNullException("mesh", "the mesh cannot be null")
            End If

            CreateComponent(Of Render3D)()
            ' CType to the interface throws InvalidCastException if the mesh does not implement
            ' IGLDraw.
            CreateComponent(Of IGLDrawComponent)().IGLDraw = CType(mesh, IGLDraw)
            m_mesh = mesh

            If collidable Then
                ' Acceleration is built only for collidable meshes, before selection is enabled.
                ' The collider's box is a snapshot of the mesh's bounds at this moment and is not
                ' refreshed later.
                mesh.ComputeRayIntersectionAcceleration()
                CreateComponent(Of SelectionComponent)()
                Dim collider = CreateCollider(Of BoxCollider)()
                collider.AABB = CType(m_mesh, IGLDraw).getBox().ToEagleAxisAlignBox()
            End If
        End Sub

        ''' <summary>
        ''' This reads the mesh's box, which a collidable mesh's collider also takes at
        ''' construction.
        ''' </summary>
        Public Function GetZMin() As Double
            Return CType(m_mesh, IGLDraw).getBox().zmin
        End Function

        Public Function GetZMax() As Double
            ' Reads the bounding box again on each call, so the result reflects the mesh as it is
            ' now.
            Return CType(m_mesh, IGLDraw).getBox().zmax
        End Function
        Public Function GetNumFaces() As Integer
            Return m_mesh.NumFaces()
        End Function
        Public Function GetNumEdges() As Integer
            Return m_mesh.NumEdges()
        End Function
        Public Function GetNumNodes() As Integer
            Return m_mesh.NumNodes()
        End Function


        Public Sub SetDefaultMaterial(red As Double, green As Double, blue As Double, alpha As Double)
            m_mesh.SetDefaultMaterial(red, green, blue, alpha)
        End Sub
        Public Sub SetDefaultMaterialInt(red As Integer, green As Integer, blue As Integer, alpha As Integer)
            ' Each channel is divided by 255.0 so that 0–255 maps to 0–1; for example, 128 becomes
            ' about 0.502. Values outside 0–255 are passed on unclamped.
            m_mesh.SetDefaultMaterial(red / 255.0, green / 255.0, blue / 255.0, alpha / 255.0)
        End Sub

        Public Sub SetDefaultMaterial(color As System.Drawing.Color)
            ' Alpha comes from the Color's A byte and is converted like the other channels.
            m_mesh.SetDefaultMaterial(color.R / 255.0, color.G / 255.0, color.B / 255.0, color.A / 255.0)
        End Sub

        Public Sub SetFaceMaterial(faceIdx As Integer, red As Double, green As Double, blue As Double, alpha As Double)
            m_mesh.SetFaceMaterial(faceIdx, red, green, blue, alpha)
        End Sub

        Public Sub SetFaceMaterialInt(faceIdx As Integer, red As Integer, green As Integer, blue As Integer, alpha As Integer)
            m_mesh.SetFaceMaterial(faceIdx, red / 255.0, green / 255.0, blue / 255.0, alpha / 255.0)
        End Sub

        Public Sub SetFaceMaterial(faceIdx As Integer, color As System.Drawing.Color)
            m_mesh.SetFaceMaterial(faceIdx, color.R / 255.0, color.G / 255.0, color.B / 255.0, color.A / 255.0)
        End Sub

        Public Sub RemoveFaceMaterial(faceIdx As Integer)
            m_mesh.RemoveFaceMaterial(faceIdx)
        End Sub
        Public Sub RemoveMaterials()
            m_mesh.RemoveMaterials()
        End Sub

        Public Sub SetDefaultLineStyle(red As Double, green As Double, blue As Double, alpha As Double, width As Double, depthTest As Boolean)
            m_mesh.SetDefaultLineStyle(red, green, blue, alpha, width, depthTest)
        End Sub

        Public Sub SetDefaultLineStyleInt(red As Integer, green As Integer, blue As Integer, alpha As Integer, width As Double, depthTest As Boolean)
            m_mesh.SetDefaultLineStyle(red / 255.0, green / 255.0, blue / 255.0, alpha / 255.0, width, depthTest)
        End Sub

        Public Sub SetDefaultLineStyle(color As System.Drawing.Color, width As Double, depthTest As Boolean)
            m_mesh.SetDefaultLineStyle(color.R / 255.0, color.G / 255.0, color.B / 255.0, color.A / 255.0, width, depthTest)
        End Sub

        Public Sub SetEdgeLineStyle(edgeIdx As Integer, red As Double, green As Double, blue As Double, alpha As Double, width As Double, depthTest As Boolean)
            m_mesh.SetEdgeLineStyle(edgeIdx, red, green, blue, alpha, width, depthTest)
        End Sub
        Public Sub SetEdgeLineStyleInt(edgeIdx As Integer, red As Integer, green As Integer, blue As Integer, alpha As Integer, width As Double, depthTest As Boolean)
            m_mesh.SetEdgeLineStyle(edgeIdx, red / 255.0, green / 255.0, blue / 255.0, alpha / 255.0, width, depthTest)
        End Sub
        ''' <summary>
        ''' Despite its name, this overload styles edge edgeIdx. It forwards to SetEdgeLineStyle
        ''' with the colour's channels scaled to 0–1, plus width and depthTest.
        ''' </summary>
        Public Sub SetFaceMaterial(edgeIdx As Integer, color As System.Drawing.Color, width As Double, depthTest As Boolean)
            m_mesh.SetEdgeLineStyle(edgeIdx, color.R / 255.0, color.G / 255.0, color.B / 255.0, color.A / 255.0, width, depthTest)
        End Sub
        Public Sub RemoveEdgeLineStyle(edgeIdx As Integer)
            m_mesh.RemoveEdgeLineStyle(edgeIdx)
        End Sub
        Public Sub RemoveLineStyles()
            m_mesh.RemoveLineStyles()
        End Sub

        Public Property DisplayStyle As StaticMeshDisplayStyle_e
            Get
                ' The mesh's numeric style is cast to the enum without a check, so a number
                ' outside 0 to 6 yields an unnamed enum value.
                Return CType(m_mesh.GetDisplayStyle(), StaticMeshDisplayStyle_e)
            End Get
            Set(value As StaticMeshDisplayStyle_e)
                m_mesh.SetDisplayStyle(value)
            End Set
        End Property

        ''' <summary>
        ''' The mesh fills ringFacesIdxs through ByRef, and the Boolean result is the mesh's own.
        ''' </summary>
        Public Function GetFaceRing(faceIdx As Integer, nthRing As Integer, withPreviousRings As Boolean, ByRef ringFacesIdxs() As Integer) As Boolean
            Return m_mesh.GetFaceRing(faceIdx, nthRing, withPreviousRings, ringFacesIdxs)
        End Function
    End Class
End Namespace
