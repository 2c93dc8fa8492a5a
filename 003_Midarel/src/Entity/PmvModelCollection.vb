' Typed collection of PmvModel entries built on the framework's generic collection.
Namespace Entity

    Public Class PmvModelCollection
        Inherits PSC.Framework.Collections.GenericCollection(Of PmvModel)

    End Class

End Namespace
