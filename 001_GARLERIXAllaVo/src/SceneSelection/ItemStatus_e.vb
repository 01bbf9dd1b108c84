Imports GARLERIX.AllaVo.SceneSelection

Namespace SceneSelection

    ''' <summary>
    ''' Ok is 0, so an unset status reads as Ok.
    ''' </summary>
    Public Enum ItemStatus_e
        Ok                  'Ok
        Warning             'Cette action est prise en charge avec un avertissement
        [Error]             'Cette action est refusée
    End Enum

End Namespace
