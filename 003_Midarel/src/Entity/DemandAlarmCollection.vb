' Holds demand alarm entries, finds the stored entry matching a given key, and clones itself entry
' by entry.
Imports PSC.Framework.Collections

Namespace Entity

    ''' <summary>
    ''' デマンドアラームを表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DemandAlarmCollection
        Inherits GenericCollection(Of DemandAlarmEntity)
        Implements ICloneable

        ''' <summary>
        ''' クラス‚ DemandAlarmCollection の新しいインスタンスを初期化します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' 指定された要素と一致する要素を取得します。
        ''' </summary>
        ''' <param name="target">取得したい要素。</param>
        ''' <returns>指定されたデマンドアラーム。</returns>
        ''' <remarks></remarks>
        Public Function [GetEntity](ByVal target As DemandAlarmEntity) As DemandAlarmEntity
            ' The binary search matches by ServerNo, InterfaceNo and ChannelNo through
            ' DemandAlarmEntity.CompareTo. The target may therefore be a fresh entity carrying
            ' just those three values, but the list must stay sorted on them. The stored instance
            ' is returned, not the target, or Nothing when the index is negative.
            Dim index As Integer = MyBase.BinarySearch(target)
            If index > -1 Then
                Return MyBase.Item(index)
            End If

            Return Nothing
        End Function

        Public Overloads Function Clone() As DemandAlarmCollection
            Return CType(Me.CloneableClone(), DemandAlarmCollection)
        End Function
        Protected Function CloneableClone() As Object Implements System.ICloneable.Clone
            Dim clone = New DemandAlarmCollection()
            For Each entity As DemandAlarmEntity In Me
                clone.Add(entity.Clone)
            Next
            Return clone
        End Function

    End Class
End Namespace
