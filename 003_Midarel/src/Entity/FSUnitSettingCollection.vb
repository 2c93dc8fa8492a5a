' Holds FS unit settings and finds or removes one by number. It issues new numbers: 1000 for an
' empty collection, otherwise one past the largest in use. Cloning copies each setting into a new
' collection in the same order.
Imports PSC.Framework.Collections

Namespace Entity

    ''' <summary>
    ''' FS ユニットを扱う機能を提供します。
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class FSUnitSettingCollection
        Inherits GenericCollection(Of FSUnitSetting)
        Implements ICloneable
        Private Const StartNo As Integer = 1000
        ' コンストラクタ
        Public Sub New()
            MyBase.New()
        End Sub

        ' メソッド

        Public Function GetFSUnitSetting(ByVal no As Integer) As FSUnitSetting

            ' Linear scan, so no sort order is required; the first match wins, and Nothing means
            ' no setting has that number.
            For Each entity As FSUnitSetting In Me
                If entity.No = no Then
                    Return entity
                End If
            Next
            Return Nothing

        End Function

        ''' <summary>
        ''' 現在のUnitリストから新しいUnit番号を発行します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetNewUnitNo() As Integer

            Dim result As Integer = 0
            ' A separate copy is sorted so this collection keeps its order. The sort uses
            ' FSUnitSetting's ordering by No.
            Dim checkCollection As New FSUnitSettingCollection()

            checkCollection.AddRange(Me.ToArray())

            If checkCollection.Count = 0 Then
                result = StartNo
            Else

                checkCollection.Sort()
                ' Example: numbers 1000, 1003 and 1001 sort to 1003 last, so 1004 is issued.
                result = checkCollection.Item(checkCollection.Count - 1).No + 1

            End If

            Return result

        End Function

        Public Sub RemoveNo(ByVal no As Integer)
            For i As Integer = 0 To Me.Count - 1
                If Me.Item(i).No = no Then
                    ' Removes the first match only. Exiting at once keeps the loop from indexing
                    ' past the shortened list, since its bound was fixed at the start.
                    Me.RemoveAt(i)
                    Exit For
                End If
            Next
        End Sub

#Region "ICloneable の実装"
        ''' <summary>
        ''' 現在のインスタンスの複製を作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As FSUnitSettingCollection
            Return CType(Me.CloneableClone(), FSUnitSettingCollection)
        End Function
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Dim clone As New FSUnitSettingCollection()
            For Each Entity As FSUnitSetting In Me
                clone.Add(Entity.Clone())
            Next
            Return clone
        End Function
#End Region

    End Class

End Namespace
