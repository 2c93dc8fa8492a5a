' Wraps a list of VersionEntity items so XmlSerializer writes and reads them as VersionEntity
' array elements under Items.
Imports System.Xml.Serialization

Namespace Entity
    Public Class VersionCollection
        Private _items As New List(Of VersionEntity)
        <XmlArrayItem(GetType(VersionEntity))> _
        Public ReadOnly Property Items() As List(Of VersionEntity)
            Get
                Return _items
            End Get
        End Property
    End Class
End Namespace
