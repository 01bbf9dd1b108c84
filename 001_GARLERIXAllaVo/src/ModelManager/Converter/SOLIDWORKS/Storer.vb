' Links vertex IDs into a chain from directed pairs so an edge's fins can be walked in order. Add
' records pairs, GetFirst finds the chain's start and GetNext steps along it. Clear must run
' before reuse, and each ID must be below the constructor's size.
Namespace ModelManager.Converter.SOLIDWORKS
    Public Class Storer
        ''' <summary>
        ''' Per vertex ID, the linked neighbour in each direction, or -1 when there is none.
        ''' </summary>
        Private previousIDs As Integer()
        Private nextIDs As Integer()
        Private m_FirstDefined As Boolean = False
        Private m_First As Integer = -1
        Public Sub New(size As Integer)
            previousIDs = Enumerable.Repeat(-1, size).ToArray()
            nextIDs = Enumerable.Repeat(-1, size).ToArray()
        End Sub

        Public Sub Clear()
            For index As Integer = 0 To UBound(previousIDs)
                previousIDs(index) = -1
                nextIDs(index) = -1
            Next
            m_First = -1
            m_FirstDefined = False
        End Sub

        Public Sub Add(first As Integer, second As Integer)
            ' A pair whose reverse is already linked is ignored, so the two opposite fins on one
            ' segment give a single link. After Add(4, 5), Add(5, 4) finds previousIDs(5) = 4 and
            ' changes nothing.
            If previousIDs(first) <> second AndAlso nextIDs(second) <> first Then
                previousIDs(second) = first
                nextIDs(first) = second
            End If

            ' The search for the start begins at the first pair's first ID.
            If m_First = -1 Then m_First = first
        End Sub

        Public Function GetFirst() As Integer
            ' Follows previous links back until none remains, the walk returns to its start, or
            ' two IDs point at each other. For links 1→2, 2→3, 3→1, starting at 1 it visits 3, 2,
            ' then 1 and stops there. The result is cached until Clear.
            If Not m_FirstDefined Then
                Dim saved As Integer = m_First
                While previousIDs(m_First) <> -1
                    m_First = previousIDs(m_First)
                    If saved = m_First Then
                        Exit While
                    End If
                    If previousIDs(m_First) = -1 OrElse previousIDs(previousIDs(m_First)) = m_First Then
                        Exit While
                    End If
                End While
                m_FirstDefined = True
            End If
            Return m_First
        End Function

        Public Function GetNext(value As Integer) As Integer
            ' Returns the argument itself at the chain's end, or where the next ID links straight
            ' back; the caller treats this as the stop signal.
            If nextIDs(value) = -1 OrElse nextIDs(nextIDs(value)) = value Then
                Return value
            End If
            Return nextIDs(value)
        End Function
    End Class
End Namespace
