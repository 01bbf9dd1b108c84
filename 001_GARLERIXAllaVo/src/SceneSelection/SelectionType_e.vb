Imports GARLERIX.AllaVo.SceneSelection

Namespace SceneSelection

    ''' <summary>
    ''' Null is 0, so an unset selection type means no type matches.
    ''' </summary>
    Public Enum SelectionType_e
        Null        'Aucun type de sélection ne correspond
        Faces       'Sélection de faces
        Edges       'Sélection d'edges
        Vertices    'Sélection de sommets
        Bodies      'Sélection de corps
    End Enum
End Namespace
