' Builds a stadium outline, two straight sides joined by half-circle ends, and extrudes it through
' Height. It reuses Box's constructor and its Length, Width and Height, and replaces only the mesh
' construction by overriding UpdateMesh.
Imports GARLERIX.Eagle.SceneEngine
Imports GARLERIX.Eagle.Adapter.ModelGeom
Imports TelvaBex

Namespace SceneEngine_Toolkit.Prefabs
    Public Class Stadium
        Inherits Box

        Public Sub New(length As Double, width As Double, height As Double, Optional collidable As Boolean = False)
            MyBase.New(length, width, height, collidable)
        End Sub

        Public Overrides Sub UpdateMesh()
            Dim custMesh = GetComponent(Of CustomMeshComponent)(0)
            Dim profil As EFIPLine = New EFIPLineClass()
            Dim ed As ELVENOArrete = New ELVENOArreteClass()
            ' The profile runs anticlockwise: bottom straight edge, right cap, top straight edge,
            ' then left cap, ending where it began. Each straight side is Length long.
            ed.setDepart(-Length * 0.5, -Width * 0.5, 0)
            ed.setFin(Length * 0.5, -Width * 0.5, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ' After ChangeType(1), the edge's detail is used as an IEFIArc. This cap is centred at
            ' (Length/2, 0) with radius Width/2; for example, Length 10 and Width 4 centre it at
            ' (5, 0) with radius 2.
            ed.ChangeType(1)
            CType(ed.Detail_Interface, IEFIArc).setCentre(Length * 0.5, 0, 0)
            ed.setFin(Length * 0.5, Width * 0.5, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.setFin(-Length * 0.5, Width * 0.5, 0)
            profil.AddLast(ed)

            ed = New ELVENOArreteClass()
            ed.ChangeType(1)
            CType(ed.Detail_Interface, IEFIArc).setCentre(-Length * 0.5, 0, 0)
            ed.setFin(-Length * 0.5, -Width * 0.5, 0)
            profil.AddLast(ed)
            Dim profiles As Collection = New Collection()
            profiles.Add(profil)

            Dim mesh As ELVENOMesh = New ELVENOMeshClass()
            ' CreateExtruded takes a collection of profiles, and here the collection holds just
            ' this one.
            mesh.CreateExtruded(profiles, Height, 0.1, 1)
            Dim m(15) As Double
            m(0) = 1
            m(1) = 0
            m(2) = 0
            m(3) = 0

            m(4) = 1
            m(5) = 0
            m(6) = 0
            m(7) = 0

            m(8) = 1
            m(9) = 0
            m(10) = 0
            m(11) = -Height * 0.5

            m(12) = 1
            m(13) = 0
            m(14) = 0
            m(15) = 0


            mesh.Transform(m)
            mesh.UseGLAcceleration = True
            custMesh.CustomMesh = mesh
        End Sub

    End Class
End Namespace
