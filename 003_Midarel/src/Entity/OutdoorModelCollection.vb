' Typed collection of OutdoorModel records built on the framework's generic collection.
Namespace Entity

    Public Class OutdoorModelCollection
        Inherits PSC.Framework.Collections.GenericCollection(Of OutdoorModel)

    End Class

End Namespace
