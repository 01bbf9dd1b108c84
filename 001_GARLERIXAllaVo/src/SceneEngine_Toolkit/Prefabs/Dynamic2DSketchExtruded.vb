' Extends the interactive sketch with an extruded solid. The constructor adds a child prism object
' with a renderer and a custom mesh component. UpdateShape runs the base update first, and once
' the sketch is Completed it extrudes the polyline from IGLDrawComponent by the given height into
' a new mesh on the prism. The two write-only properties pass materials straight to the prism's
' renderer.
Imports GARLERIX.Eagle.SceneEngine
Namespace SceneEngine_Toolkit.Prefabs


Public Class Dynamic2DSketchExtruded
    Inherits Dynamic2DSketch
    Private m_prism As SceneObject
    Private m_height As Double
    Public Sub New(ByVal origin As Eagle.Vect, ByVal normal As Eagle.Vect, ByVal shape As SketchShape_e, ByVal height As Double, Optional ByVal collidable As Boolean = False)

        MyBase.New(origin, normal, shape, collidable)
        m_height = height
        m_prism = New SceneObject
        m_prism.CreateComponent(Of Render3D)()
        m_prism.CreateComponent(Of CustomMeshComponent)()

        Me.AddChild(m_prism)

    End Sub

    Public WriteOnly Property BaseMaterial As Material
        Set(value As Eagle.SceneEngine.Material)
            m_prism.GetComponent(Of Render3D).BaseMaterial = value
        End Set
    End Property
    Public WriteOnly Property BaseMaterial2D As Material2D
        Set(value As Eagle.SceneEngine.Material2D)
            m_prism.GetComponent(Of Render3D).BaseMaterial2D = value
        End Set
    End Property

    Protected Overrides Sub UpdateShape()
        MyBase.UpdateShape()
        If Completed = True Then
            ' Extrusion happens only when the draw component has a polyline.
            Dim iglPline As TelvaBex.EFIPLine = Me.GetComponent(Of IGLDrawComponent).IGLDraw
            If Not iglPline Is Nothing Then
                If SketchShape = SketchShape_e.SlotStraight OrElse SketchShape = SketchShape_e.SlotStraightCenterpoint OrElse SketchShape = SketchShape_e.SlotArc3Pt OrElse SketchShape = SketchShape_e.SlotArcCenterpoint Then
                    ' Outlines of the four slot shapes go through SegmenteTout(0.01) before
                    ' extrusion.
                    iglPline = iglPline.SegmenteTout(0.01)
                End If
                ' CreateExtruded takes a Collection, so the single outline is wrapped in one.
                Dim iglPlineCol As New Microsoft.VisualBasic.Collection


                iglPlineCol.Add(iglPline)

                Dim mesh As New TelvaBex.ELVENOMesh
                ' The height is passed negated.
                mesh.CreateExtruded(iglPlineCol, -m_height, 0.1, 1)
                mesh.UseGLAcceleration = True
                ' Each update after completion builds a fresh mesh and replaces the prism's
                ' previous one, for example on every point drag.
                Me.m_prism.GetComponent(Of CustomMeshComponent).CustomMesh = mesh

            End If

        End If

    End Sub
    

End Class
End Namespace
