' Wraps a private array of Double values, not exposed outside the class.
Namespace ModelManager.DataModel

    Friend Class MaterialDataModel

        Private values() As Double

    End Class

End Namespace
