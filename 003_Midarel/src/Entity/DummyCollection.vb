' Holds DUMMY entries and finds or removes one by its number. It issues new numbers: 100000 for an
' empty collection, otherwise one past the largest number in use. Cloning copies each entry into a
' new collection.
Imports PSC.Framework.Collections

Namespace Entity

    ''' <summary>
    ''' DUMMY のコレクションを表します。
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class DummyCollection
        Inherits GenericCollection(Of DummyEntity)
        Implements ICloneable
        Private Const StartNo As Integer = 100000

#Region "Constractor"
        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "Methodes"

        Public Function GetDummy(ByVal no As Integer) As DummyEntity

            ' Linear scan, so no sort order is needed; the first entry with the number wins, and
            ' Nothing means none.
            For Each Ut As DummyEntity In Me
                If Ut.No = no Then
                    Return Ut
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
            ' Sorting a separate copy leaves this collection's order unchanged. The sort relies on
            ' DummyEntity ordering by No.
            Dim checkCollection As New DummyCollection()

            checkCollection.AddRange(Me.ToArray())

            If checkCollection.Count = 0 Then
                result = StartNo
            Else

                checkCollection.Sort()
                ' After sorting, the last entry holds the largest No. Example: numbers 100000,
                ' 100005 and 100002 sort to 100005 at the end, so 100006 is issued. Gaps below the
                ' largest are never reused.
                result = checkCollection.Item(checkCollection.Count - 1).No + 1

            End If

            Return result

        End Function

        Public Sub RemoveNo(ByVal no As Integer)
            For i As Integer = 0 To Me.Count - 1
                If Me.Item(i).No = no Then
                    Me.RemoveAt(i)
                    ' Only the first match is removed. Leaving the loop right away avoids indexing
                    ' past the shortened list, since the loop bound was fixed when the loop began.
                    Exit For
                End If
            Next
        End Sub
#End Region

#Region "ICloneable の実装"
        ''' <summary>
        ''' オブジェクトのクローンを作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As DummyCollection
            Return CType(Me.CloneableClone(), DummyCollection)
        End Function
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Dim clone = New DummyCollection()
            For Each entity As DummyEntity In Me
                clone.Add(entity.Clone())
            Next
            Return clone
        End Function
#End Region

    End Class

End Namespace
