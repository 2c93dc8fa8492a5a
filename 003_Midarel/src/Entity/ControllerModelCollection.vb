' Typed collection of ControllerModel items, adding nothing beyond its base collection.
Imports PSC.Framework.Collections

Namespace Entity
    Public Class ControllerModelCollection
        Inherits GenericCollection(Of ControllerModel)

#Region " \ Constructors "

        Sub New()
        End Sub

#End Region

    End Class
End Namespace
