' Wraps one list of OrganizeEntity items that has no setter, so callers and XML deserialization
' add to the list created with the object.
Imports System
Imports System.Collections.Generic
Imports PSC.Framework
Imports PSC.Framework.Collections

Namespace Entity

    Public Class OrganizeCollection

        Private _items As New List(Of OrganizeEntity)

        <Xml.Serialization.XmlArrayItem(GetType(OrganizeEntity))> _
        Public ReadOnly Property Items() As List(Of OrganizeEntity)
            Get
                Return Me._items
            End Get
        End Property

    End Class

End Namespace
