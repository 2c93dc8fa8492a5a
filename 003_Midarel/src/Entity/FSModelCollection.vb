' Typed collection of FSModel items, built on the framework GenericCollection.
Imports PSC.Framework.Collections

Namespace Entity
Public Class FSModelCollection
    Inherits GenericCollection(Of FSModel)
End Class
End Namespace
