' Holds controller settings and looks one up by controller number, with a clone that copies every
' entity. Lookup is a binary search, so the list must be kept sorted by No for it to find entries.
Imports PSC.Framework.Collections

Namespace Entity

    ''' <summary>
    ''' コントローラ設定を表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ControllerSettingCollection
        Inherits GenericCollection(Of ControllerSettingEntity)
        Implements ICloneable

        ''' <summary>
        ''' クラス‚ ControllerSettingCollection の新しいインスタンスを初期化します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' 指定された番号の要素を取得します。
        ''' </summary>
        ''' <param name="no">取得したい要素の番号。</param>
        ''' <returns>指定されたコントローラ設定。</returns>
        ''' <remarks></remarks>
        Public Function [GetEntity](ByVal no As Integer) As ControllerSettingEntity
            ' The probe carries only the number, which is enough because
            ' ControllerSettingEntity.CompareTo compares No alone. A negative index means no match
            ' and yields Nothing.
            Dim index As Integer = MyBase.BinarySearch(New ControllerSettingEntity(no))
            If index > -1 Then
                Return MyBase.Item(index)
            End If

            Return Nothing
        End Function

#Region "ICloneable の実装"
        ''' <summary>
        ''' 現在のインスタンスの複製を作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As ControllerSettingCollection
            Return CType(Me.CloneableClone(), ControllerSettingCollection)
        End Function
        Public Function CloneableClone() As Object Implements System.ICloneable.Clone
            ' Entities are cloned one by one, including their connected-system lists, so the copy
            ' keeps the source's order and sortedness.
            Dim clone = New ControllerSettingCollection()
            For Each entity As ControllerSettingEntity In Me
                clone.Add(entity.Clone())
            Next
            Return clone
        End Function
#End Region

    End Class

End Namespace
