' Stores formatting values keyed by an area and an optional column, and finds them by binary
' search. FormatEntity builds a text Key from Area and Column and compares entities by that key.
' FormatCollection builds a probe entity from the requested area and column and searches with that
' comparison. Lookups work only while the collection stays sorted in that same key order. A
' missing entry gives Nothing from GetFormat and an empty string from GetFormatValue.
Imports System.Collections.Generic
Imports PSC.Framework.Collections

Namespace Entity
#Region "格式"
    <System.Xml.Serialization.XmlInclude(GetType(FormatEntity))> _
    Public Class FormatCollection
        Inherits GenericCollection(Of FormatEntity)

        ''' <summary>
        ''' Passing Nothing as the column gives a key ending in "-1", which is the same key an entry
        ''' with an empty Column has, so the area-only lookup finds that entry.
        ''' </summary>
        Public Function GetFormat(ByVal area As FormatAreas) As FormatEntity
            Return GetFormat(area, Nothing)
        End Function

        Public Function GetFormat(ByVal area As FormatAreas, ByVal column As [String]) As FormatEntity
            Dim entity As New FormatEntity(area, column)
            ' BinarySearch relies on CompareTo, which compares Key strings, so only Area and
            ' Column decide a match. A negative index means no entry has the probe's key.
            Dim index As Integer = Me.BinarySearch(entity)
            If index < 0 Then
                Return Nothing
            End If
            Return Me(index)
        End Function

        Public Function GetFormatValue(ByVal area As FormatAreas) As String
            Return GetFormatValue(area, Nothing)
        End Function

        Public Function GetFormatValue(ByVal area As FormatAreas, ByVal column As [String]) As String
            Dim entity As FormatEntity = GetFormat(area, column)
            If entity Is Nothing Then
                Return String.Empty
            End If
            Return entity.Value
        End Function

    End Class

    Public Class FormatEntity
        Implements IComparable, IComparable(Of FormatEntity)
        ''' <summary>
        ''' 主键
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public ReadOnly Property Key() As String
            Get
                ' Example: Area None with Column "Total" gives "*Total"; a set area with an empty
                ' or Nothing Column gives the area's enum name followed by "*-1".
                Dim sArea As [String] = String.Empty
                If _Area <> FormatAreas.None Then
                    sArea = _Area.ToString()
                End If
                Dim sColumn As String = "-1"
                If Not String.IsNullOrEmpty(_Column) Then
                    sColumn = _Column
                End If
                Return String.Format("{0}*{1}", sArea, sColumn)
            End Get
        End Property
        ''' <summary>
        ''' 区域
        ''' </summary>
        <System.ComponentModel.DefaultValue(0)> _
        Public Property Area As FormatAreas = FormatAreas.None
        ''' <summary>
        ''' 列
        ''' </summary>
        <System.ComponentModel.DefaultValue("")> _
        Public Property Column As [String] = String.Empty
        ''' <summary>
        ''' 类型
        ''' </summary>
        <System.ComponentModel.DefaultValue("")> _
        Public Property [Type] As [String] = String.Empty
        ''' <summary>
        ''' 值
        ''' </summary>
        <System.ComponentModel.DefaultValue("")> _
        Public Property Value As [String] = String.Empty
        ''' <summary>
        ''' 二级值集合
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem(GetType(String))> _
        Public ReadOnly Property SubValue() As List(Of String)
            Get
                Return _subValue
            End Get
        End Property
        ''' <summary>
        ''' Created with each entity and exposed read-only, so callers and XmlSerializer add to this
        ''' one list instead of replacing it.
        ''' </summary>
        Private _subValue As New List(Of String)
        ''' <summary>
        ''' 截断方式
        ''' </summary>
        <System.ComponentModel.DefaultValue(0)> _
        Public Property Trimming As TrimmingTypes = TrimmingTypes.None

        Public Sub New()
            Me.New(FormatAreas.None)
        End Sub

        Public Sub New(ByVal area As Midarel.FormatAreas)
            Me.New(area, String.Empty)
        End Sub

        ''' <summary>
        ''' Writes the backing fields directly. A Nothing column is stored as Nothing, and Key
        ''' treats it the same as an empty column.
        ''' </summary>
        Public Sub New(ByVal area As Midarel.FormatAreas, ByVal column As [String])
            _Area = area
            _Column = column
        End Sub

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Nothing also fails this type test, so comparing with Nothing throws
            ' ArgumentException here rather than ArgumentNullException.
            If Not TypeOf obj Is FormatEntity Then
                Throw New ArgumentException("obj")
            End If
            Return CompareTo(CType(obj, FormatEntity))
        End Function

        Public Function CompareTo(ByVal other As FormatEntity) As Integer Implements IComparable(Of FormatEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' String.Compare uses the current culture, so the collection must be sorted with this
            ' same comparison for BinarySearch to find entries.
            Return String.Compare(Key, other.Key)
        End Function

    End Class
#End Region
End Namespace
