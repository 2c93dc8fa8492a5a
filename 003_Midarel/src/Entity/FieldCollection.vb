' Describes the columns of a table: each FieldEntity holds a name, a type string and an alias, all
' starting empty, and FieldCollection is a typed list of them.
Imports PSC.Framework.Collections

Namespace Entity
    Public Class FieldCollection
        Inherits GenericCollection(Of FieldEntity)

    End Class

    Public Class FieldEntity
        Inherits PSC.Framework.AbstractEntity
        ''' <summary>
        ''' 名称
        ''' </summary>
        Public Property Name As [String] = String.Empty
        ''' <summary>
        ''' 数据类型
        ''' </summary>
        Public Property [Type] As [String] = String.Empty
        ''' <summary>
        ''' 别名
        ''' </summary>
        Public Property [Alias] As [String] = String.Empty

        ''' <summary>
        ''' Returns only Name, so Type and Alias don't appear when the field is turned into text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class
End Namespace
