' Typed collection of HumidifierEntity items, held by each IndoorModel.
Imports PSC.Framework.Collections

Namespace Entity
Public Class HumidifierCollection
    Inherits GenericCollection(Of HumidifierEntity)
End Class
End Namespace
