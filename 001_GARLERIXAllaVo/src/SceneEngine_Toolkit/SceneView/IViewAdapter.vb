Namespace SceneEngine_Toolkit.SceneView

    ''' <summary>
    ''' Links one viewer control to the scene. Unlink ends that link.
    ''' </summary>
    Public Interface IViewAdapter

        Sub Redraw()
        Sub Unlink()

        ''' <summary>
        ''' Action à effectuer lorsque l'utilisateur sélectionne un bouton de la barre d'outil de la View.
        ''' Le paramètre à utiliser est la clé associée au bouton.
        ''' </summary>
        Sub Orient(key As String)

        ''' <summary>
        ''' Action à effectuer lorsque l'utilisateur sélectionne le bouton Fit de la barre d'outils de la View.
        ''' </summary>
        Sub ZoomToFit()


    End Interface

End Namespace
