' Holds the single active scene selector and keeps each selector's OnSelection flag matched to
' whether it is active. The getter drops a selector whose OnSelection has turned False, so it
' returns Nothing from then on. The setter turns OnSelection off on the old selector before
' turning it on for the new one.
Namespace SceneSelection
Public Module SceneSelectionMgr
    ' Active selection behavior of the scene
    Private m_ActiveSelector As ISceneSelector = Nothing
    ''' <summary>
    ''' Guards against re-entry: if changing OnSelection makes a selector assign ActiveSelector
    ''' again, that nested assignment is ignored.
    ''' </summary>
    Private m_ActiveSelectorChanging As Boolean = False
    Public Property ActiveSelector() As ISceneSelector
        Get
            If (Not m_ActiveSelector Is Nothing) AndAlso
                 (m_ActiveSelector.OnSelection = False) Then
                m_ActiveSelector = Nothing
            End If

            Return m_ActiveSelector
        End Get
        Set(ByVal value As ISceneSelector)
            If (m_ActiveSelectorChanging = False) AndAlso
             (Not (m_ActiveSelector Is value)) Then
                m_ActiveSelectorChanging = True

                If Not m_ActiveSelector Is Nothing Then
                    m_ActiveSelector.OnSelection = False
                    m_ActiveSelector = Nothing
                End If

                ' Assigning Nothing just deactivates the previous selector.
                If Not value Is Nothing Then
                    m_ActiveSelector = value

                    If m_ActiveSelector.OnSelection = False Then
                        m_ActiveSelector.OnSelection = True
                    End If
                End If

                m_ActiveSelectorChanging = False
            End If
        End Set
    End Property
End Module
End Namespace
