' Wraps a list of demands and produces a copy whose list holds clones of each demand in the same
' order.
Namespace Entity

    ''' <summary>
    ''' デマンド一覧を表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DemandCollection
        Implements ICloneable

        ''' <summary>
        ''' Initialized here so every instance, including the one built by CloneableClone, starts
        ''' with an empty list to add to.
        ''' </summary>
        Private _demands As New List(Of DemandEntity)

        ''' <summary>
        ''' 一覧を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Demands() As List(Of DemandEntity)
            Get
                Return _demands
            End Get
            Set(ByVal value As List(Of DemandEntity))
                _demands = value
            End Set
        End Property
        ''' <summary>
        ''' オブジェクトのクローンを作成します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function Clone() As DemandCollection
            Return CType(Me.CloneableClone(), DemandCollection)
        End Function
        Protected Function CloneableClone() As Object Implements ICloneable.Clone

            ' The clone's own list is filled rather than this one's reused, so the copy shares
            ' neither the list nor its entries with the source. It expects _demands not to have
            ' been set to Nothing.
            Dim clone As New DemandCollection()

            With clone
                Dim demand As DemandEntity
                For Each demand In Me._demands
                    .Demands.Add(demand.Clone)
                Next
            End With

            Return clone

        End Function

    End Class

End Namespace
