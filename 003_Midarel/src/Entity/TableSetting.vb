' Models report table definitions for XML. TableCollection wraps a list of TableEntity items
' written as Table elements. Each TableEntity owns a FieldCollection, an ExtractCollection and an
' OrderCollection, written as Field, Extract and Order elements. All these lists are created with
' their owner and exposed get-only, so XmlSerializer and callers fill them in place.
Namespace Entity
    Public Class TableCollection
        ''' <summary>
        ''' 表集合
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem("Table", GetType(TableEntity))> _
        Public ReadOnly Property Items() As List(Of TableEntity)
            Get
                Return m_items
            End Get
        End Property
        ''' <summary>
        ''' Starts empty, and the read-only Items property hands out this same list for adding and
        ''' removing tables.
        ''' </summary>
        Private m_items As New List(Of TableEntity)
    End Class
    Public Class TableEntity
        Inherits PSC.Framework.AbstractEntity
        ''' <summary>
        ''' 名称
        ''' </summary>
        Public Property Name As [String] = String.Empty
        ''' <summary>
        ''' 对象类型
        ''' </summary>
        Public Property ObjectType As [String] = String.Empty
        ''' <summary>
        ''' 报表类型
        ''' </summary>
        Public Property ReportType As ReportType = Midarel.ReportType.None
        ''' <summary>
        ''' 属性集合
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem("Field", GetType(FieldEntity))> _
        Public ReadOnly Property FieldCollection() As FieldCollection
            Get
                Return _fieldCollection
            End Get
        End Property
        ''' <summary>
        ''' Each table gets its own empty list, so the fields of different tables never share
        ''' storage.
        ''' </summary>
        Private _fieldCollection As New FieldCollection
        ''' <summary>
        ''' 条件集合
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem("Extract", GetType(ExtractEntity))> _
        Public ReadOnly Property ExtractCollection() As ExtractCollection
            Get
                Return _extractCollection
            End Get
        End Property
        Private _extractCollection As New ExtractCollection
        ''' <summary>
        ''' 排序集合
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem("Order", GetType(OrderEntity))> _
        Public ReadOnly Property OrderCollection() As OrderCollection
            Get
                Return _orderCollection
            End Get
        End Property
        Private _orderCollection As New OrderCollection

        ''' <summary>
        ''' Returns only Name when the table is shown as text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class
End Namespace
