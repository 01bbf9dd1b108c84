' Declares an empty class that is visible only within its assembly.
Namespace SWSelection
Friend Class SWSelectionBox

End Class
End Namespace
