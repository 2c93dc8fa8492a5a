' Typed collection of SystemModel entries built on the framework's generic collection.
Namespace Entity

    Public Class SystemModelCollection
        Inherits PSC.Framework.Collections.GenericCollection(Of SystemModel)

    End Class

End Namespace
