' Describes the sort order of a report query. Each OrderEntity names a sorted item and gives its
' ObjectTypes value, the parent table and key fields used to join to it, extra string values, and
' a direction that starts as Ascending. OrderCollection is a typed list of them.
Imports System.Collections.Generic
Imports PSC.Framework.Collections

Namespace Entity
    Public Class OrderCollection
        Inherits GenericCollection(Of OrderEntity)

    End Class

    Public Class OrderEntity
        Inherits PSC.Framework.AbstractEntity
        ''' <summary>
        ''' 名称
        ''' </summary>
        Public Property Name As [String] = String.Empty
        ''' <summary>
        ''' 数据类型
        ''' </summary>
        Public Property ObjectType As ObjectTypes
        ''' <summary>
        ''' 对象父表
        ''' </summary>
        Public Property ParentTable As [String] = String.Empty
        ''' <summary>
        ''' 对象父表主键
        ''' </summary>
        Public Property ParentKeyField As [String] = String.Empty
        ''' <summary>
        ''' 对象连接主键
        ''' </summary>
        Public Property JoinKeyField As [String] = String.Empty
        ''' <summary>
        ''' 二级值集合
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem(GetType(String))> _
        Public ReadOnly Property SubValue() As List(Of String)
            Get
                Return _subValue
            End Get
        End Property
        ''' <summary>
        ''' Created with each entity and exposed read-only, so XmlSerializer fills this list in
        ''' place.
        ''' </summary>
        Private _subValue As New List(Of String)
        ''' <summary>
        ''' 方向
        ''' </summary>
        Public Property SortDirection As SortDirection = Midarel.SortDirection.Ascending

        ''' <summary>
        ''' Returns only Name when the entity is shown as text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class
End Namespace
