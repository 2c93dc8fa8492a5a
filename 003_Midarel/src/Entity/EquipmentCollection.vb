Imports System.Xml.Serialization

Namespace Entity
    ''' <summary>
    ''' Wraps the equipment list so that each item serializes as an Equipment element. Items is
    ''' read-only and is filled in place on deserialization.
    ''' </summary>
    Public Class EquipmentCollection

#Region " \ \ Public Properties "
        ''' <summary>
        ''' Gets the list of <see cref="EquipmentEntity" />s stored in this instance.
        ''' </summary>
        ''' <value>List(Of EquipmentEntity)</value>
        ''' <returns>List(Of EquipmentEntity)</returns>
        ''' <remarks></remarks>
        <XmlArrayItem("Equipment", GetType(EquipmentEntity))> _
        Public ReadOnly Property Items As New List(Of EquipmentEntity)

#End Region

    End Class
End Namespace
