' Converts vectors, points and rays between scene space and the local spaces of SceneObjects in a
' parent chain, applying one object's Transform per level. The three kinds of value get parallel
' method families that differ only in the Transform call they use: ApplyToVect, ApplyToPoint or
' ApplyTo. Moving into an object's space passes True and applies the transforms from the root
' down; moving out passes False and applies them from the object up. Conversions between two
' arbitrary objects climb out of the source until the target is its ancestor or descendant, using
' GetLevelInScene depths to count the remaining steps.
Imports GARLERIX.Eagle.SceneEngine

Namespace SceneEngine_Toolkit
Public Class TransformHelp
    ''' <summary>
    ''' Transforms the vect item to Scene Object
    ''' </summary>
    ''' <param name="vect"> vect to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformVectFromSceneToSceneObject(ByVal vect As GARLERIX.Eagle.Vect, ByVal so As SceneObject) As GARLERIX.Eagle.Vect
        ' Recursion reaches the root first, so the root's transform is applied before its child's,
        ' and so on down the chain. For Root > A > B, converting into B applies Root, then A, then
        ' B, each with True. so must not be Nothing, because its Parent is read immediately.
        If so.Parent IsNot Nothing Then
            Return so.Transform.ApplyToVect(TransformVectFromSceneToSceneObject(vect, so.Parent), True)
        Else
            Return so.Transform.ApplyToVect(vect, True)
        End If
    End Function

    ''' <summary>
    ''' Transforms the vect item from Scene Object to Scene
    ''' </summary>
    ''' <param name="vect">vect to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformVectFromSceneObjectToScene(ByVal vect As GARLERIX.Eagle.Vect, ByVal so As SceneObject) As GARLERIX.Eagle.Vect
        ' Reverse order of the method above: for Root > A > B, B's transform is applied first with
        ' False, then A's, then Root's, which leaves the vector in scene space.
        If so.Parent IsNot Nothing Then
            Return TransformVectFromSceneObjectToScene(so.Transform.ApplyToVect(vect, False), so.Parent)
        Else
            Return so.Transform.ApplyToVect(vect, False)
        End If
    End Function

    ''' <summary>
    ''' Transforms the vect item from Scene to Parent Scene Object
    ''' </summary>
    ''' <param name="vect">point to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <param name="parentLevel"></param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformVectFromSceneToParentSceneObject(ByVal vect As GARLERIX.Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As GARLERIX.Eagle.Vect
        ' parentLevel counts steps up the chain before converting. With B and parentLevel 1, the
        ' result is expressed in A's space; a level of 0 or less converts into so itself.
        If parentLevel > 0 Then
            If so.Parent IsNot Nothing Then
                Return TransformVectFromSceneToParentSceneObject(vect, so.Parent, parentLevel - 1)
            Else
                ' The chain ended before parentLevel was used up, so the input is returned with no
                ' transform applied, not even so's own.
                Return vect
            End If
        Else
            Return TransformVectFromSceneToSceneObject(vect, so)
        End If
    End Function

    ''' <summary>
    ''' Transforms the point from Scene Object to Scene
    ''' </summary>
    ''' <param name="vect">point to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <param name="parentLevel">Parent Level of </param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformVectFromParentSceneObjectToScene(ByVal vect As GARLERIX.Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As GARLERIX.Eagle.Vect
        ' Same upward walk as TransformVectFromSceneToParentSceneObject, but it converts out of
        ' the chosen ancestor into scene space. It also returns the input unchanged if the chain
        ' runs out first.
        If parentLevel > 0 Then
            If so.Parent IsNot Nothing Then
                Return TransformVectFromParentSceneObjectToScene(vect, so.Parent, parentLevel - 1)
            Else
                Return vect
            End If
        Else
            Return TransformVectFromSceneObjectToScene(vect, so)
        End If
    End Function

    Public Overloads Shared Function TransformVectFromParentToSceneObject(ByVal vect As Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As Eagle.Vect
        ' Converts from the space of the ancestor parentLevel steps above so into so's own space.
        ' For B under A under Root with level 2, the innermost call (Root, level 0) returns the
        ' input, and then A and B are applied with True. Root's own transform is skipped because
        ' the input is already in Root's space.
        If parentLevel <= 0 Then Return vect
        ' Passing the root ends the walk; the outer calls still apply the transforms they hold.
        If so Is Nothing Then Return vect
        Return so.Transform.ApplyToVect(TransformVectFromParentToSceneObject(vect, so.Parent, parentLevel - 1), True)
    End Function

    Public Overloads Shared Function TransformVectFromSceneObjectToParent(ByVal vect As Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As Eagle.Vect
        If parentLevel <= 0 Then Return vect
        If so Is Nothing Then Return vect
        ' Applies so's transform with False first and then climbs. With B and level 2, B and A are
        ' applied and the result ends in Root's space.
        Return TransformVectFromSceneObjectToParent(so.Transform.ApplyToVect(vect, False), so.Parent, parentLevel - 1)
    End Function

    Public Overloads Shared Function TransformVectFromSceneObjectToSceneObject(ByVal vect As Eagle.Vect, ByVal FromSO As SceneObject, ByVal ToSO As SceneObject) As Eagle.Vect
        ' A Nothing target means no conversion, and converting an object to itself is the
        ' identity. Both checks must run before IsParentOf and IsChildOf, which are called on
        ' FromSO.
        If ToSO Is Nothing Then Return vect
        If FromSO Is ToSO Then Return vect
        ' A Nothing source means the input is already in scene space. The climb at the end of this
        ' method also reaches this case once it has passed the root.
        If FromSO Is Nothing Then Return TransformVectFromSceneToSceneObject(vect, ToSO)
        ' The source is an ancestor of the target, so the method descends by the depth difference.
        ' For example, A at depth 1 and B2 at depth 2 give one step, applying only B2's transform.
        If FromSO.IsParentOf(ToSO, True) Then Return TransformVectFromParentToSceneObject(vect, ToSO, GetLevelInScene(ToSO) - GetLevelInScene(FromSO))
        ' The source lies below the target, so the method climbs out by the depth difference, and
        ' the result ends in the target's space.
        If FromSO.IsChildOf(ToSO, True) Then Return TransformVectFromSceneObjectToParent(vect, FromSO, GetLevelInScene(FromSO) - GetLevelInScene(ToSO))
        ' Unrelated objects, such as siblings B1 and B2 under A: the vector leaves B1's space into
        ' A's, and the call retries with A as the source, which then matches the ancestor case.
        Return TransformVectFromSceneObjectToSceneObject(FromSO.Transform.ApplyToVect(vect, False), FromSO.Parent, ToSO)
    End Function

    ''' <summary>
    ''' Transforms the point from Scene to Scene Object
    ''' </summary>
    ''' <param name="point">point to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformPointFromSceneToSceneObject(ByVal point As GARLERIX.Eagle.Vect, ByVal so As SceneObject) As GARLERIX.Eagle.Vect
        ' Point counterpart of TransformVectFromSceneToSceneObject. It keeps the same root-first
        ' order but uses ApplyToPoint.
        If so.Parent IsNot Nothing Then
            Return so.Transform.ApplyToPoint(TransformPointFromSceneToSceneObject(point, so.Parent), True)
        Else
            Return so.Transform.ApplyToPoint(point, True)
        End If
    End Function

    ''' <summary>
    ''' Transforms the point from Scene Object to Scene
    ''' </summary>
    ''' <param name="point">point to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformPointFromSceneObjectToScene(ByVal point As GARLERIX.Eagle.Vect, ByVal so As SceneObject) As GARLERIX.Eagle.Vect
        ' Point counterpart of the scene-object-to-scene vector conversion: the object's transform
        ' is applied first, then each parent's, all with False.
        If so.Parent IsNot Nothing Then
            Return TransformPointFromSceneObjectToScene(so.Transform.ApplyToPoint(point, False), so.Parent)
        Else
            Return so.Transform.ApplyToPoint(point, False)
        End If
    End Function

    ''' <summary>
    ''' Transforms the point from Scene to Parent Scene Object
    ''' </summary>
    ''' <param name="point">point to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <param name="parentLevel"></param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformPointFromSceneToParentSceneObject(ByVal point As GARLERIX.Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As GARLERIX.Eagle.Vect
        ' Same level walk as the vector version. When the chain ends early, the point is returned
        ' untransformed.
        If parentLevel > 0 Then
            If so.Parent IsNot Nothing Then
                Return TransformPointFromSceneToParentSceneObject(point, so.Parent, parentLevel - 1)
            Else
                Return point
            End If
        Else
            Return TransformPointFromSceneToSceneObject(point, so)
        End If
    End Function

    ''' <summary>
    ''' Transforms the point from Scene Object to Scene
    ''' </summary>
    ''' <param name="point">point to transform</param>
    ''' <param name="so">Scene Object</param>
    ''' <param name="parentLevel"></param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformPointFromParentSceneObjectToScene(ByVal point As GARLERIX.Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As GARLERIX.Eagle.Vect
        If parentLevel > 0 Then
            If so.Parent IsNot Nothing Then
                Return TransformPointFromParentSceneObjectToScene(point, so.Parent, parentLevel - 1)
            Else
                Return point
            End If
        Else
            Return TransformPointFromSceneObjectToScene(point, so)
        End If
    End Function

    ''' <summary>
    ''' Descends from the ancestor parentLevel steps up into so's space, applying point transforms
    ''' with True. The ancestor's own transform is never applied.
    ''' </summary>
    Public Overloads Shared Function TransformPointFromParentToSceneObject(ByVal point As Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As Eagle.Vect
        If parentLevel <= 0 Then Return point
        If so Is Nothing Then Return point
        Return so.Transform.ApplyToPoint(TransformPointFromParentToSceneObject(point, so.Parent, parentLevel - 1), True)
    End Function

    Public Overloads Shared Function TransformPointFromSceneObjectToParent(ByVal point As Eagle.Vect, ByVal so As SceneObject, ByVal parentLevel As Integer) As Eagle.Vect
        If parentLevel <= 0 Then Return point
        If so Is Nothing Then Return point
        Return TransformPointFromSceneObjectToParent(so.Transform.ApplyToPoint(point, False), so.Parent, parentLevel - 1)
    End Function

    ''' <summary>
    ''' Same case order as TransformVectFromSceneObjectToSceneObject. The Nothing and identity
    ''' checks come first so that FromSO is never dereferenced when it is Nothing.
    ''' </summary>
    Public Overloads Shared Function TransformPointFromSceneObjectToSceneObject(ByVal point As Eagle.Vect, ByVal FromSO As SceneObject, ByVal ToSO As SceneObject) As Eagle.Vect
        If ToSO Is Nothing Then Return point
        If FromSO Is ToSO Then Return point
        If FromSO Is Nothing Then Return TransformPointFromSceneToSceneObject(point, ToSO)
        If FromSO.IsParentOf(ToSO, True) Then Return TransformPointFromParentToSceneObject(point, ToSO, GetLevelInScene(ToSO) - GetLevelInScene(FromSO))
        If FromSO.IsChildOf(ToSO, True) Then Return TransformPointFromSceneObjectToParent(point, FromSO, GetLevelInScene(FromSO) - GetLevelInScene(ToSO))
        Return TransformPointFromSceneObjectToSceneObject(FromSO.Transform.ApplyToPoint(point, False), FromSO.Parent, ToSO)
    End Function

    ''' <summary>
    ''' Returns Ray Transformed from Scene to Scene Object
    ''' </summary>
    ''' <param name="ray"></param>
    ''' <param name="so"></param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformRayFromSceneToSceneObject(ByVal ray As GARLERIX.Eagle.Ray, ByVal so As SceneObject) As GARLERIX.Eagle.Ray
        ' Ray counterpart using ApplyTo. The root's transform is applied first, and so must not be
        ' Nothing.
        If so.Parent IsNot Nothing Then
            Return so.Transform.ApplyTo(TransformRayFromSceneToSceneObject(ray, so.Parent), True)
        Else
            Return so.Transform.ApplyTo(ray, True)
        End If
    End Function

    ''' <summary>
    ''' Returns Ray Transformed from Scene Object to Scene 
    ''' </summary>
    ''' <param name="ray"></param>
    ''' <param name="so"></param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformRayFromSceneObjectToScene(ByVal ray As GARLERIX.Eagle.Ray, ByVal so As SceneObject) As GARLERIX.Eagle.Ray
        If so.Parent IsNot Nothing Then
            Return TransformRayFromSceneObjectToScene(so.Transform.ApplyTo(ray, False), so.Parent)
        Else
            Return so.Transform.ApplyTo(ray, False)
        End If
    End Function

    ''' <summary>
    ''' Returns Ray Transformed from Scene to Parent Scene Object
    ''' </summary>
    ''' <param name="ray"></param>
    ''' <param name="so"></param>
    ''' <param name="parentLevel"></param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformRayFromSceneToParentSceneObject(ByVal ray As GARLERIX.Eagle.Ray, ByVal so As SceneObject, ByVal parentLevel As Integer) As GARLERIX.Eagle.Ray
        ' Same level walk as the vector and point versions. The ray comes back as it was if the
        ' chain ends before parentLevel reaches 0.
        If parentLevel > 0 Then
            If so.Parent IsNot Nothing Then
                Return TransformRayFromSceneToParentSceneObject(ray, so.Parent, parentLevel - 1)
            Else
                Return ray
            End If
        Else
            Return TransformRayFromSceneToSceneObject(ray, so)
        End If
    End Function

    ''' <summary>
    ''' REturns Ray Transformed from Parent Scene object to scene
    ''' </summary>
    ''' <param name="ray"></param>
    ''' <param name="so"></param>
    ''' <param name="parentLevel"></param>
    ''' <returns></returns>
    Public Overloads Shared Function TransformRayFromParentSceneObjectToScene(ByVal ray As GARLERIX.Eagle.Ray, ByVal so As SceneObject, ByVal parentLevel As Integer) As GARLERIX.Eagle.Ray
        If parentLevel > 0 Then
            If so.Parent IsNot Nothing Then
                Return TransformRayFromParentSceneObjectToScene(ray, so.Parent, parentLevel - 1)
            Else
                Return ray
            End If
        Else
            Return TransformRayFromSceneObjectToScene(ray, so)
        End If
    End Function

    ''' <summary>
    ''' Descends into so's space from the ancestor parentLevel steps above, applying each ray
    ''' transform with True on the way back from the recursion.
    ''' </summary>
    Public Shared Function TransformRayFromParentToSceneObject(ByVal ray As Eagle.Ray, ByVal so As SceneObject, ByVal parentLevel As Integer) As Eagle.Ray
        If parentLevel <= 0 Then Return ray
        If so Is Nothing Then Return ray
        Return so.Transform.ApplyTo(TransformRayFromParentToSceneObject(ray, so.Parent, parentLevel - 1), True)
    End Function

    Public Shared Function TransformRayFromSceneObjectToParent(ByVal ray As Eagle.Ray, ByVal so As SceneObject, ByVal parentLevel As Integer) As Eagle.Ray
        If parentLevel <= 0 Then Return ray
        If so Is Nothing Then Return ray
        Return TransformRayFromSceneObjectToParent(so.Transform.ApplyTo(ray, False), so.Parent, parentLevel - 1)
    End Function

    ''' <summary>
    ''' Same cases and order as the vector and point versions. Unrelated objects climb out through
    ''' FromSO.Parent until an ancestor or descendant relation is found.
    ''' </summary>
    Public Shared Function TransformRayFromSceneObjectToSceneObject(ByVal ray As Eagle.Ray, ByVal FromSO As SceneObject, ByVal ToSO As SceneObject) As Eagle.Ray
        If ToSO Is Nothing Then Return ray
        If FromSO Is ToSO Then Return ray
        If FromSO Is Nothing Then Return TransformRayFromSceneToSceneObject(ray, ToSO)
        If FromSO.IsParentOf(ToSO, True) Then Return TransformRayFromParentToSceneObject(ray, ToSO, GetLevelInScene(ToSO) - GetLevelInScene(FromSO))
        If FromSO.IsChildOf(ToSO, True) Then Return TransformRayFromSceneObjectToParent(ray, FromSO, GetLevelInScene(FromSO) - GetLevelInScene(ToSO))
        Return TransformRayFromSceneObjectToSceneObject(FromSO.Transform.ApplyTo(ray, False), FromSO.Parent, ToSO)
    End Function

    ''' <summary>
    ''' Depth of so, counted as the number of parents above it: a root returns 0 and its child
    ''' returns 1. so must not be Nothing. Callers subtract two depths, which equals the number of
    ''' steps between the objects only when one is an ancestor of the other.
    ''' </summary>
    Private Shared Function GetLevelInScene(ByVal so As SceneObject) As Integer
        Dim tmp As SceneObject = so
        Dim level As Integer = 0
        Do While tmp.Parent IsNot Nothing
            level += 1
            tmp = tmp.Parent
        Loop
        Return level
    End Function
End Class
End Namespace
