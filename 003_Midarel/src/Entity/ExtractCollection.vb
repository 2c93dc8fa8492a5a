' Holds conditions for a table query: each ExtractEntity pairs a name with an OperatorType that
' starts as And, and ExtractCollection is a typed list of them.
Imports PSC.Framework.Collections

Namespace Entity
    Public Class ExtractCollection
        Inherits GenericCollection(Of ExtractEntity)

    End Class

    Public Class ExtractEntity
        Inherits PSC.Framework.AbstractEntity
        ''' <summary>
        ''' 名称
        ''' </summary>
        Public Property Name As [String] = String.Empty
        ''' <summary>
        ''' 数据类型
        ''' </summary>
        Public Property OperatorType As OperatorType = Midarel.OperatorType.And

    End Class
End Namespace
