' Typed collection of JointModel records built on the framework's generic collection.
Namespace Entity

    Public Class JointModelCollection
        Inherits PSC.Framework.Collections.GenericCollection(Of JointModel)
    End Class

End Namespace
