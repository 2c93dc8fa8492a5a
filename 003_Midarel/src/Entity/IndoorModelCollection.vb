Imports PSC.Framework.Collections

Namespace Entity
''' <summary>
''' IndoorModelのコレクション
''' </summary>
Public Class IndoorModelCollection
    Inherits GenericCollection(Of IndoorModel)

End Class
End Namespace
