' Shows the IndoorSetting items held in a shared List(Of ZoneComponent) as a typed list, and keeps
' that shared list in step when items are added or removed. The constructor copies the indoor
' items, in their current order, into a private filtered list. Read members such as Find, IndexOf,
' BinarySearch and the indexer getter work only on that filtered list. Members that change
' contents update both lists. Changes made to the base list directly after construction do not
' appear here, because the filtered list is a separate list.
Namespace Entity
''' <summary>
''' Indoor接続ユニット用コレクション
''' </summary>
Public Class IndoorSettingCollection
    Implements System.Collections.Generic.IEnumerable(Of IndoorSetting)

    ''' <summary>
    ''' The base list is kept by reference, so Add, Remove and Clear here also change the caller's
    ''' list. Components that are not IndoorSetting stay only in the base list and never enter the
    ''' filtered one.
    ''' </summary>
    Public Sub New(ByVal collection As List(Of ZoneComponent))
        m_BaseCollection = collection
        m_IndoorCollection = New List(Of IndoorSetting)

        Dim o As ZoneComponent
        For Each o In collection
            If Not TypeOf o Is IndoorSetting Then Continue For
            m_IndoorCollection.Add(CType(o, IndoorSetting))
        Next
    End Sub

    ''' <summary>
    ''' Shared with the caller and holds every component, indoor or not.
    ''' </summary>
    Private m_BaseCollection As List(Of ZoneComponent)
    ''' <summary>
    ''' Filtered indoor items. Every index taken or returned by this class's members refers to this
    ''' list, not to the base list.
    ''' </summary>
    Private m_IndoorCollection As List(Of IndoorSetting)

#Region " IList<IndoorSetting> "

    ''' <summary>
    ''' Capacity affects only the filtered list; the base list's capacity is untouched.
    ''' </summary>
    Public Property Capacity() As Integer
        Get
            Return m_IndoorCollection.Capacity
        End Get
        Set(ByVal value As Integer)
            m_IndoorCollection.Capacity = value
        End Set
    End Property

    ''' <summary>
    ''' The item is appended to the end of both lists, so it becomes the last entry in each.
    ''' </summary>
    Public Sub Add(ByVal item As IndoorSetting)
        m_BaseCollection.Add(item)
        m_IndoorCollection.Add(item)
    End Sub

    ''' <summary>
    ''' Searches only the filtered list. As with List.BinarySearch, that list must already be sorted
    ''' by the same comparer or the result is undefined. A negative result is the bitwise complement
    ''' of the insertion point.
    ''' </summary>
    Public Function BinarySearch(ByVal index As Integer, ByVal count As Integer, ByVal item As IndoorSetting, ByVal comparer As System.Collections.Generic.IComparer(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.BinarySearch(index, count, item, comparer)
    End Function

    Public Function BinarySearch(ByVal item As IndoorSetting) As Integer
        Return m_IndoorCollection.BinarySearch(item)
    End Function

    Public Function BinarySearch(ByVal item As IndoorSetting, ByVal comparer As System.Collections.Generic.IComparer(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.BinarySearch(item, comparer)
    End Function

    ''' <summary>
    ''' The whole base list is cleared, so non-indoor components in it are removed as well, not just
    ''' the indoor ones.
    ''' </summary>
    Public Sub Clear()
        Me.m_BaseCollection.Clear()
        m_IndoorCollection.Clear()
    End Sub

    Public Function Contains(ByVal item As IndoorSetting) As Boolean
        Return m_IndoorCollection.Contains(item)
    End Function

    Public Sub CopyTo(ByVal array() As IndoorSetting, ByVal arrayIndex As Integer)
        m_IndoorCollection.CopyTo(array, arrayIndex)
    End Sub

    Public Function Find(ByVal match As System.Predicate(Of IndoorSetting)) As IndoorSetting
        Return m_IndoorCollection.Find(match)
    End Function

    Public Function FindAll(ByVal match As System.Predicate(Of IndoorSetting)) As List(Of IndoorSetting)
        Return m_IndoorCollection.FindAll(match)
    End Function

    Public Function FindIndex(ByVal startIndex As Integer, ByVal count As Integer, ByVal match As System.Predicate(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.FindIndex(startIndex, count, match)
    End Function

    Public Function FindIndex(ByVal startIndex As Integer, ByVal match As System.Predicate(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.FindIndex(startIndex, match)
    End Function

    Public Function FindIndex(ByVal match As System.Predicate(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.FindIndex(match)
    End Function

    Public Function FindLast(ByVal match As System.Predicate(Of IndoorSetting)) As IndoorSetting
        Return m_IndoorCollection.FindLast(match)
    End Function

    Public Function FindLastIndex(ByVal startIndex As Integer, ByVal count As Integer, ByVal match As System.Predicate(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.FindLastIndex(startIndex, count, match)
    End Function

    Public Function FindLastIndex(ByVal startIndex As Integer, ByVal match As System.Predicate(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.FindLastIndex(startIndex, match)
    End Function

    Public Function FindLastIndex(ByVal match As System.Predicate(Of IndoorSetting)) As Integer
        Return m_IndoorCollection.FindLastIndex(match)
    End Function

    Public Sub ForEach(ByVal action As System.Action(Of IndoorSetting))
        m_IndoorCollection.ForEach(action)
    End Sub

    Public Function GetGenericEnumerator() As System.Collections.Generic.IEnumerator(Of IndoorSetting) Implements System.Collections.Generic.IEnumerable(Of IndoorSetting).GetEnumerator
        Return m_IndoorCollection.GetEnumerator
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return GetGenericEnumerator()
    End Function

    Public Function GetRange(ByVal index As Integer, ByVal count As Integer) As List(Of IndoorSetting)
        Return m_IndoorCollection.GetRange(index, count)
    End Function

    Public Function IndexOf(ByVal item As IndoorSetting) As Integer
        Return m_IndoorCollection.IndexOf(item)
    End Function

    ''' <summary>
    ''' The same numeric index is passed to both lists, although in the base list it counts
    ''' non-indoor components too.
    ''' </summary>
    Public Sub Insert(ByVal index As Integer, ByVal item As IndoorSetting)
        m_BaseCollection.Insert(index, item)
        m_IndoorCollection.Insert(index, item)
    End Sub

    Public Sub InsertRange(ByVal index As Integer, ByVal collection As System.Collections.Generic.IEnumerable(Of IndoorSetting))
        ' Items go into the base list one at a time at consecutive positions starting at index, so
        ' they keep their order. The filtered list then takes the whole sequence at once, which
        ' means the source is enumerated twice.
        Dim i As Integer = index
        Dim o As IndoorSetting
        For Each o In collection
            m_BaseCollection.Insert(i, o)
            i += 1
        Next
        m_IndoorCollection.InsertRange(index, collection)
    End Sub

    Public Function LastIndexOf(ByVal item As IndoorSetting) As Integer
        Return m_IndoorCollection.LastIndexOf(item)
    End Function

    Public Function LastIndexOf(ByVal item As IndoorSetting, ByVal index As Integer) As Integer
        Return m_IndoorCollection.LastIndexOf(item, index)
    End Function

    Public Function LastIndexOf(ByVal item As IndoorSetting, ByVal index As Integer, ByVal count As Integer) As Integer
        Return m_IndoorCollection.LastIndexOf(item, index, count)
    End Function

    ''' <summary>
    ''' The result of the base-list removal is discarded; the return value reports only whether the
    ''' item was found in the filtered list.
    ''' </summary>
    Public Function Remove(ByVal item As IndoorSetting) As Boolean
        m_BaseCollection.Remove(item)
        Return m_IndoorCollection.Remove(item)
    End Function

    Public Sub RemoveAt(ByVal index As Integer)
        ' The item is read by its filtered index and removed from the base list by reference
        ' before the filtered entry is removed. After RemoveAt, that index would point at a
        ' different item.
        m_BaseCollection.Remove(m_IndoorCollection(index))
        m_IndoorCollection.RemoveAt(index)
    End Sub

    Public Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        Dim o As IndoorSetting
        ' GetRange returns a separate copy of the slice, so each item can be removed from the base
        ' list by reference while the copy is being enumerated.
        For Each o In m_IndoorCollection.GetRange(index, count)
            m_BaseCollection.Remove(o)
        Next
        m_IndoorCollection.RemoveRange(index, count)
    End Sub

    ''' <summary>
    ''' Only the filtered list is reordered, using IndoorSetting's default comparison; the base list
    ''' keeps its order.
    ''' </summary>
    Public Sub Sort()
        m_IndoorCollection.Sort()
    End Sub

    Public Function ToArray() As IndoorSetting()
        Return m_IndoorCollection.ToArray
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return m_IndoorCollection.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean
        Get
            ' For a List(Of T), ICollection.IsReadOnly is False, so this always reports a writable
            ' collection.
            Return CType(m_IndoorCollection, System.Collections.Generic.ICollection(Of IndoorSetting)).IsReadOnly
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As IndoorSetting
        Get
            Return m_IndoorCollection(index)
        End Get
        Set(ByVal value As IndoorSetting)
            ' The old item's slot in the base list is found by reference, so the new value
            ' replaces it at the same position in both lists.
            Dim i As Integer = m_BaseCollection.IndexOf(m_IndoorCollection(index))
            m_BaseCollection(i) = value
            m_IndoorCollection(index) = value
        End Set
    End Property

#End Region

End Class
End Namespace
