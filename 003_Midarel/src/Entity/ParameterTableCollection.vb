' Typed collection of ParameterTable rows built on the framework's generic collection.
Imports PSC.Framework.Collections

Namespace Entity

    Public Class ParameterTableCollection
        Inherits GenericCollection(Of ParameterTable)

    End Class

End Namespace
