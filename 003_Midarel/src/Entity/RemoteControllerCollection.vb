' Typed collection of RemoteController entries built on the framework's generic collection.
Namespace Entity

    Public Class RemoteControllerCollection
        Inherits PSC.Framework.Collections.GenericCollection(Of RemoteController)

    End Class

End Namespace
