' Typed collection of OutdoorCapacity entries built on the framework's generic collection.
Namespace Entity

    Public Class OutdoorCapacityCollection
        Inherits PSC.Framework.Collections.GenericCollection(Of OutdoorCapacity)

    End Class

End Namespace
