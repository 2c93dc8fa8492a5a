' Collection of TruncateEntity items whose lookup scans in order and returns the first entity with
' the given Group, or Nothing.
Imports PSC.Framework.Collections

Namespace Entity
    Public Class TruncateCollection
            Inherits GenericCollection(Of TruncateEntity)

        Public Function GetEntity(ByVal group As Integer) As TruncateEntity
            For Each entity As TruncateEntity In Me
                If entity.Group = group Then Return entity
            Next
            Return Nothing
        End Function
    End Class
End Namespace
