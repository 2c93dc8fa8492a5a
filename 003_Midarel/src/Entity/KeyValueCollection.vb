' Key-value collection that supports lookup by key and copying of all its entries.
Imports PSC.Framework.Collections

Namespace Entity
    Public Class KeyValueCollection
        Inherits GenericCollection(Of KeyValueEntity)
        Implements ICloneable


#Region " \ Constructors "

        Public Sub New()

        End Sub

#End Region

#Region " \ Public Functions "
        Public Function GetKeyValueEntity(key As String) As KeyValueEntity
            ' BinarySearch needs sorted input, so the collection is sorted in place before every
            ' lookup, which also reorders it for other callers.
            Me.Sort()
            ' The probe's empty value does not matter because CompareTo looks only at Key; when
            ' keys repeat, any one of those entries may be returned.
            Dim index As Integer = Me.BinarySearch(New KeyValueEntity(key, String.Empty))
            If index < 0 Then Return Nothing
            Return Me(index)
        End Function

        Public Shadows Function Clone() As KeyValueCollection
            Return CType(Me.CloneableClone, KeyValueCollection)
        End Function

        ''' <summary>
        ''' Clones each entry, so the new collection shares no entry objects with this one.
        ''' </summary>
        Private Function CloneableClone() As Object Implements ICloneable.Clone
            Dim collection As New KeyValueCollection()
            For Each item As KeyValueEntity In Me
                collection.Add(item.Clone())
            Next
            Return collection
        End Function

#End Region

    End Class
End Namespace
