Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    ''' <summary>
    ''' Box centred on the origin: Length along X, Width along Y and Height along Z. The mesh is the
    ''' Length by Width rectangle extruded over Height, so a box 100 by 40 by 30 runs from (-50,
    ''' -20, -15) to (50, 20, 15).
    ''' </summary>
    Public Class Box
        Inherits SceneObject

        ''' <summary>
        ''' The sizes must be set and the mesh component must exist before UpdateMesh runs, because
        ''' UpdateMesh (or the override of a derived shape) reads them.
        ''' </summary>
        Public Sub New(length As Double, width As Double, height As Double, Optional collidable As Boolean = False)
            Me.Length = length
            Me.Width = width
            Me.Height = height

            CreateComponent(Of CustomMeshComponent)(0)
            UpdateMesh()
            Dim render = CreateComponent(Of Render3D)(0)
            render.BaseMaterial = ColorsMgr.MeshBox
            render.BaseMaterial2D = ColorsMgr.MeshBox2D
            'If collidable is activated: add box collider
            If collidable Then
                CreateComponent(Of SelectionComponent)()
                Dim collider = CreateCollider(Of BoxCollider)()
                collider.AABB = New AxisAlignBox(XMin, YMin, ZMin, XMax, YMax, ZMax)
            End If
        End Sub

        Public Property Length As Double
        Public Property Width As Double
        Public Property Height As Double

        ''' <summary>
        ''' Assigning Nothing is ignored, so the current material stays in place.
        ''' </summary>
        Public Property BaseMaterial As Material
            Get
                Return GetComponent(Of Render3D)(0).BaseMaterial
            End Get
            Set(value As Material)
                If value IsNot Nothing Then
                    GetComponent(Of Render3D)(0).BaseMaterial = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Assigning Nothing is ignored, so the current 2D material stays in place.
        ''' </summary>
        Public Property BaseMaterial2D As Material2D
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
        ''' The bounds are in the box's own frame, half of each size on either side of the origin.
        ''' </summary>
        Public ReadOnly Property XMin As Double
            Get
                Return -Length * 0.5
            End Get
        End Property
        Public ReadOnly Property XMax As Double
            Get
                Return Length * 0.5
            End Get
        End Property
        Public ReadOnly Property YMin As Double
            Get
                Return -Width * 0.5
            End Get
        End Property
        Public ReadOnly Property YMax As Double
            Get
                Return Width * 0.5
            End Get
        End Property
        Public ReadOnly Property ZMin As Double
            Get
                Return -Height * 0.5
            End Get
        End Property
        Public ReadOnly Property ZMax As Double
            Get
                Return Height * 0.5
            End Get
        End Property

        ''' <summary>
        ''' Rebuilds the mesh from Length, Width and Height. Call this again after changing them;
        ''' the collider keeps its size from construction.
        ''' </summary>
        Public Overridable Sub UpdateMesh()
            Dim custMesh = GetComponent(Of CustomMeshComponent)(0)
            ' Counter-clockwise from the corner (-Length/2, -Width/2); only the first edge gets a
            ' start point, the others start where the previous one ends.
            Dim profil As EFIPLine = New EFIPLineClass()
            Dim ed As ELVENOArrete = New ELVENOArreteClass()
            ed.setDepart(-Length * 0.5, -Width * 0.5, 0)
            ed.setFin(Length * 0.5, -Width * 0.5, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.setFin(Length * 0.5, Width * 0.5, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.setFin(-Length * 0.5, Width * 0.5, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.setFin(-Length * 0.5, -Width * 0.5, 0)
            profil.AddLast(ed)
            Dim profiles As Collection = New Collection()
            profiles.Add(profil)

            Dim mesh As ELVENOMesh = New ELVENOMeshClass()
            mesh.CreateExtruded(profiles, Height, 0.1, 1)
            ' The extrusion runs from Z = 0 to Height; m(11) = -Height * 0.5 centres it on the
            ' origin as Stadium does.
            Dim m(15) As Double
            m(0) = 1
            m(4) = 1
            m(8) = 1
            m(11) = -Height * 0.5
            m(12) = 1
            mesh.Transform(m)
            mesh.UseGLAcceleration = True
            custMesh.CustomMesh = mesh
        End Sub

    End Class
End Namespace
