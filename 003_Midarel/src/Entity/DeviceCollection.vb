Imports PSC.Framework.Collections

Namespace Entity
    Public Class DeviceCollection
        Inherits GenericCollection(Of DeviceEntity)

#Region " \ Constructors "

        Sub New()
        End Sub
#End Region

#Region " \ Public Functions "
        ''' <summary>
        ''' Gets the system <see cref="DeviceEntity" /> based on <b>SystemType</b>.
        ''' </summary>
        ''' <param name="systemType">The system type</param>
        ''' <returns><see cref="DeviceEntity" /></returns>
        ''' <remarks></remarks>
        Public Function GetEntity(systemType As SystemTypes) As DeviceEntity
            ' The first entity in collection order with this system type wins, whatever its
            ' ServerType. Nothing is returned when none matches. Command.GetDevice narrows the
            ' search by ServerType as well.
            For Each entity As DeviceEntity In Me
                If entity.SystemType = systemType Then
                    Return entity
                End If
            Next
            Return Nothing
        End Function

#End Region

    End Class
End Namespace
