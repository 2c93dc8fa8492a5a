' Keeps an ordered list of ConnectSystemEntity items and can duplicate itself item by item, so a
' copy can be edited without touching the entities held by the original.
Namespace Entity

    ''' <summary>
    ''' TCCへ接続するシステムの情報を扱うコレクション。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ConnectSystemColletion
        Inherits PSC.Framework.Collections.GenericCollection(Of Midarel.Entity.ConnectSystemEntity)
        Implements ICloneable

        ''' <summary>
        ''' オブジェクトを初期化します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' 現在のインスタンスの複製を作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Overloads Function Clone() As ConnectSystemColletion
            Return CType(Me.CloneableClone(), ConnectSystemColletion)
        End Function

#Region "ICloneable の実装"
        ''' <summary>
        ''' 現在のインスタンスの複製を作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Function CloneableClone() As Object Implements System.ICloneable.Clone
            ' Each entity is copied through its own Clone and added in enumeration order, so the
            ' copy keeps the source's order and shares no entity instances with it.
            Dim clone = New ConnectSystemColletion()
            For Each entity As ConnectSystemEntity In Me
                clone.Add(entity.Clone())
            Next
            Return clone
        End Function
#End Region

    End Class

End Namespace
