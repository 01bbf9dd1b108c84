Imports GARLERIX.AllaVo.SceneEngine_Toolkit
Imports GARLERIX.Eagle
Imports GARLERIX.Eagle.SceneEngine

Public Class TransformHelpTests

    Private ReadOnly Root As New SceneObject
    Private ReadOnly Child As New SceneObject
    Private ReadOnly Grandchild As New SceneObject

    ''' <summary>
    ''' Root at (10,0,0) turned a quarter about Z, Child at (1,0,0) in it, Grandchild at (0,2,0) in Child:
    ''' the grandchild's origin is (8,1,0) in the scene and its X axis is the scene's Y.
    ''' </summary>
    Public Sub New()
        Root.Transform.Position = New Vect(10, 0, 0)
        Root.Transform.Rotate(Quaternion.RotationBetween(Vect.UnitX, Vect.UnitY))
        Child.Transform.Position = New Vect(1, 0, 0)
        Grandchild.Transform.Position = New Vect(0, 2, 0)
        Root.AddChild(Child)
        Child.AddChild(Grandchild)
    End Sub

    Private Shared Sub Near(expected As Vect, actual As Vect)
        Assert.True(actual.Distance(expected) < 0.000001, $"expected {expected}, got {actual}")
    End Sub

    <Fact>
    Public Sub SceneToNestedObjectAndBack()
        Near(New Vect(8, 1, 0), TransformHelp.TransformPointFromSceneObjectToScene(New Vect(), Grandchild))
        Near(New Vect(), TransformHelp.TransformPointFromSceneToSceneObject(New Vect(8, 1, 0), Grandchild))
        Near(Vect.UnitY, TransformHelp.TransformVectFromSceneObjectToScene(Vect.UnitX, Grandchild))
        Near(Vect.UnitX, TransformHelp.TransformVectFromSceneToSceneObject(Vect.UnitY, Grandchild))
        Dim ray = TransformHelp.TransformRayFromSceneObjectToScene(New Ray With {.origin = New Vect(), .direction = Vect.UnitX}, Grandchild)
        Near(New Vect(8, 1, 0), ray.origin)
        Near(Vect.UnitY, ray.direction)
        ray = TransformHelp.TransformRayFromSceneToSceneObject(ray, Grandchild)
        Near(New Vect(), ray.origin)
        Near(Vect.UnitX, ray.direction)
    End Sub

    <Fact>
    Public Sub ParentObjectToScene()
        ' Level 1 is the child: its origin is (10,1,0) in the scene.
        Near(New Vect(10, 1, 0), TransformHelp.TransformPointFromParentSceneObjectToScene(New Vect(), Grandchild, 1))
        Near(Vect.UnitY, TransformHelp.TransformVectFromParentSceneObjectToScene(Vect.UnitX, Grandchild, 1))
        Dim ray = TransformHelp.TransformRayFromParentSceneObjectToScene(New Ray With {.origin = New Vect(), .direction = Vect.UnitX}, Grandchild, 2)
        Near(New Vect(10, 0, 0), ray.origin)
        Near(Vect.UnitY, ray.direction)
        ' Level 0 is the object itself; past the root the value comes back unchanged.
        Near(New Vect(8, 1, 0), TransformHelp.TransformPointFromParentSceneObjectToScene(New Vect(), Grandchild, 0))
        Near(New Vect(5, 5, 5), TransformHelp.TransformPointFromSceneToParentSceneObject(New Vect(5, 5, 5), Grandchild, 3))
    End Sub

    <Fact>
    Public Sub ObjectToObject_UpAndDownTheChain()
        ' The grandchild's origin is (1,2,0) in the root and (0,2,0) in the child.
        Near(New Vect(1, 2, 0), TransformHelp.TransformPointFromSceneObjectToSceneObject(New Vect(), Grandchild, Root))
        Near(New Vect(), TransformHelp.TransformPointFromSceneObjectToSceneObject(New Vect(1, 2, 0), Root, Grandchild))
        Near(Vect.UnitX, TransformHelp.TransformVectFromSceneObjectToSceneObject(Vect.UnitX, Grandchild, Root))
        Dim ray = TransformHelp.TransformRayFromSceneObjectToSceneObject(New Ray With {.origin = New Vect(), .direction = Vect.UnitY}, Grandchild, Child)
        Near(New Vect(0, 2, 0), ray.origin)
        ' From a sibling branch: via the scene.
        Dim other As New SceneObject
        other.Transform.Position = New Vect(0, 0, 3)
        Near(New Vect(-1, 8, 3), TransformHelp.TransformPointFromSceneObjectToSceneObject(New Vect(), other, Grandchild))
        ' A child of the root turned a quarter about Z: its X axis is the root's Y.
        Dim turned As New SceneObject
        turned.Transform.Rotate(Quaternion.RotationBetween(Vect.UnitX, Vect.UnitY))
        Root.AddChild(turned)
        Near(Vect.UnitY, TransformHelp.TransformVectFromSceneObjectToSceneObject(Vect.UnitX, turned, Root))
    End Sub

End Class
