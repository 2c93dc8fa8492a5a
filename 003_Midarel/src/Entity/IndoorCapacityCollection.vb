Imports PSC.Framework.Collections

Namespace Entity
''' <summary>
''' IndoorCapacityのコレクション
''' </summary>
Public Class IndoorCapacityCollection
    Inherits GenericCollection(Of IndoorCapacity)

End Class
End Namespace
