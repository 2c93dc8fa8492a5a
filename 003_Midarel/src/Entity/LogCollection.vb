Imports PSC.Framework.Collections

Namespace Entity
    ''' <summary>
    ''' Defines the log file collection class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class LogCollection
        Inherits GenericCollection(Of LogEntity)

#Region " \ Constructors "

        ''' <summary>
        ''' Sets a new LogCollection class instance.
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()

        End Sub

#End Region

    End Class
End Namespace
