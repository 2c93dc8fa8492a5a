' Holds dimension entries and duplicates itself by cloning each entry into a new collection in the
' same order.
Imports PSC.Framework.Collections

Namespace Entity

    Partial Public Class DimensionCollection
        Inherits GenericCollection(Of DimensionEntity)
        Implements ICloneable

        ''' <summary>
        ''' クラス DimensionEntityCollectoin の新しいインスタンスを初期化します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

#Region "ICloneable の実装"
        ''' <summary>
        ''' 現在のインスタンスの複製を作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As DimensionCollection
            Return CType(Me.CloneableClone(), DimensionCollection)
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            ' Entries are added through DimensionEntity.Clone rather than by reference, in
            ' enumeration order.
            Dim clone = New DimensionCollection()
            For Each entity As DimensionEntity In Me
                clone.Add(entity.Clone())
            Next
            Return clone
        End Function
#End Region

    End Class

End Namespace
