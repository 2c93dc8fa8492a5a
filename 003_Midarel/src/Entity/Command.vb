' Holds a serializable collection of device entries and finds a device by its pair of system and
' server types.
Imports System.Xml.Serialization

Namespace Entity
    Public Class Command

#Region " \ \ Public Properties "
        ''' <summary>
        ''' Gets the device collection
        ''' </summary>
        ''' <returns>DeviceCollection</returns>
        ''' <remarks></remarks>
        <XmlArrayItem(GetType(DeviceEntity))>
        Public ReadOnly Property DeviceCollection As DeviceCollection = New DeviceCollection()
#End Region


#Region " \ Public Functions "
        Public Function GetDevice(systemType As SystemTypes, serverType As ServerTypes) As DeviceEntity
            ' Scans the collection in order and returns the first device matching both types, so
            ' later duplicates are never reached; Nothing comes back when none match.
            For Each device As DeviceEntity In Me._DeviceCollection
                If device.SystemType = systemType AndAlso device.ServerType = serverType Then
                    Return device
                End If
            Next
            Return Nothing
        End Function
#End Region

    End Class
End Namespace
