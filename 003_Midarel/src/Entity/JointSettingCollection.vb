' Holds JointSetting items and works with them through their serial number No: lookup, removal and
' handing out the next number. The collection does not keep Nos unique or sorted. Lookup and
' removal both act on the first match in list order.
Imports PSC.Framework.Collections

Namespace Entity
    Partial Public Class JointSettingCollection
        Inherits GenericCollection(Of JointSetting)
        Implements ICloneable

        Private Const StartNo As Integer = 10000


        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Linear scan that returns the first item whose No matches, or Nothing when none does.
        ''' </summary>
        Public Function GetJointSetting(ByVal no As Integer) As JointSetting
            For Each ijs As JointSetting In Me
                If ijs.No = no Then
                    Return ijs
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        '''     新Noを取得します。
        ''' </summary>
        ''' <returns>新Noを返します。</returns>
        Public Function GetNewUnitNo() As Integer

            Dim newId As Integer = 0

            ' Sorts a copy rather than Me, so the caller's item order is left as it was. With
            ' CompareTo ordering by No, the last item after sorting holds the largest No. An empty
            ' collection gives StartNo, 10000, and Nos 10000, 10005 and 10002 give 10006.
            Dim work As New JointSettingCollection()
            work.AddRange(Me.ToArray())

            If work.Count = 0 Then
                newId = StartNo
            Else
                ' 採番する
                work.Sort()
                newId = work(work.Count - 1).No + 1
            End If

            Return newId
        End Function

        ''' <summary>
        '''     指定した通し番号のユニットを削除します。
        ''' </summary>
        Public Sub RemoveNo(ByVal no As Integer)
            ' Removes only the first match. Returning right after RemoveAt also stops the loop
            ' from indexing past the shortened list. With no match the collection is left
            ' unchanged.
            For i As Integer = 0 To Count - 1
                If Me(i).No = no Then
                    Me.RemoveAt(i)
                    Return
                End If
            Next
        End Sub


        Public Shadows Function Clone() As JointSettingCollection
            Return DirectCast(Me.CloneableClone(), JointSettingCollection)
        End Function

        ''' <summary>
        ''' Builds a new collection of JointSetting.Clone copies, so the result holds no item
        ''' objects shared with this one.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Dim copyCollection As New JointSettingCollection()
            For Each setting As JointSetting In Me
                copyCollection.Add(setting.Clone())
            Next
            Return copyCollection
        End Function
    End Class
End Namespace
