' Holds IOKitInterface items and duplicates itself by adding each item's own clone, rather than
' the item itself, to a new collection in the same order.
Imports PSC.Framework.Collections

Namespace Entity

    Partial Public Class IOKitCollection
        Inherits GenericCollection(Of IOKitInterface)
        Implements ICloneable

        Public Sub New()
            MyBase.New()
        End Sub

#Region "ICloneable の実装"
        ''' <summary>
        ''' 現在のインスタンスのクローンを作成します。
        ''' </summary>
        ''' <returns>クローンされたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As IOKitCollection
            Return CType(Me.CloneableClone(), IOKitCollection)
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            ' A new collection is created even when this one is empty, so the result never shares
            ' its list with the source.
            Dim clone As New IOKitCollection()
            For Each item As IOKitInterface In Me
                clone.Add(item.Clone())
            Next
            Return clone
        End Function
#End Region

    End Class

End Namespace
