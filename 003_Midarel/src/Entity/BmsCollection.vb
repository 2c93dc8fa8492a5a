' Holds BmsEntity items in a publicly exposed list that callers fill directly. GetBms scans it in
' order and returns the first item with the given system type, or Nothing when none matches.
Namespace Entity

    Public Class BmsCollection

        Private _items As New System.Collections.Generic.List(Of BmsEntity)
        Public ReadOnly Property Items() As System.Collections.Generic.List(Of BmsEntity)
            Get
                Return _items
            End Get
        End Property

        Public Function GetBms(ByVal systemType As Midarel.SystemTypes) As BmsEntity

            For Each bms As BmsEntity In _items
                If bms.SystemType = systemType Then Return bms
            Next

            Return Nothing

        End Function

    End Class

End Namespace
