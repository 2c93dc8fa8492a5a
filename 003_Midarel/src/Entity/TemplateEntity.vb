' Holds one text-format template's settings (charset, directory list, file name, extension,
' line-comment marker, quote mark, field separator, line separator and source type) together with
' its FormatEntity items, in a shape XmlSerializer can read and write. The DefaultValue attributes
' let the serializer leave out settings that still equal their initial values, while Encoding is
' derived from Charset on demand and kept out of the XML. GetTemplate finds an item by the key a
' FormatEntity built from an area and column would have. GetTemplateValue reduces that lookup to
' the item's Value or an empty string.
Imports System.ComponentModel
Imports System.Text
Imports System.Xml.Serialization

Namespace Entity
    Public Class TemplateEntity
        Private _charset As String = "utf-8"
        <DefaultValue("utf-8")> _
        Public Property Charset() As String
            Get
                Return _charset
            End Get
            Set(ByVal value As String)
                _charset = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed read-only so XmlSerializer fills this existing list on load instead of replacing
        ''' it; the instance created here is the only one.
        ''' </summary>
        Private _directory As New List(Of String)
        <XmlArrayItem(GetType(String))> _
        Public ReadOnly Property Directory() As List(Of String)
            Get
                Return _directory
            End Get
        End Property

        Private _fileName As String = String.Empty
        <DefaultValue("")> _
        Public Property FileName() As String
            Get
                Return _fileName
            End Get
            Set(ByVal value As String)
                _fileName = value
            End Set
        End Property

        <XmlIgnore()> _
        Public ReadOnly Property Encoding() As Encoding
            Get
                ' Resolved again on every access, so an unknown Charset name makes
                ' Encoding.GetEncoding throw at each use, not when the name is set.
                Return System.Text.Encoding.GetEncoding(Me.Charset)
            End Get
        End Property

        Private _extension As String = String.Empty
        <DefaultValue("")> _
        Public Property Extension() As String
            Get
                Return _extension
            End Get
            Set(ByVal value As String)
                _extension = value
            End Set
        End Property

        Private _lineComment As String = String.Empty
        <DefaultValue("")> _
        Public Property LineComment() As String
            Get
                Return _lineComment
            End Get
            Set(ByVal value As String)
                _lineComment = value
            End Set
        End Property

        Private _quatationMark As String = String.Empty
        <DefaultValue("")> _
        Public Property QuatationMark() As String
            Get
                Return _quatationMark
            End Get
            Set(ByVal value As String)
                _quatationMark = value
            End Set
        End Property

        Private _separator As String = String.Empty
        <DefaultValue("")> _
        Public Property Separator() As String
            Get
                Return _separator
            End Get
            Set(ByVal value As String)
                _separator = value
            End Set
        End Property

        ''' <summary>
        ''' New templates use CR LF line breaks unless the XML gives another separator.
        ''' </summary>
        Private _lineSeparator As String = ControlChars.CrLf
        <DefaultValue(ControlChars.CrLf)> _
        Public Property LineSeparator() As String
            Get
                Return _lineSeparator
            End Get
            Set(ByVal value As String)
                _lineSeparator = value
            End Set
        End Property

        Private _sourceType As String = String.Empty
        <DefaultValue("")> _
        Public Property SourceType() As String
            Get
                Return _sourceType
            End Get
            Set(ByVal value As String)
                _sourceType = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only for the same reason as Directory: deserialization adds FormatEntity elements
        ''' to this collection.
        ''' </summary>
        Private _items As New FormatCollection
        <XmlArrayItem(GetType(FormatEntity))> _
        Public ReadOnly Property Items() As FormatCollection
            Get
                Return _items
            End Get
        End Property

        Public Function GetTemplate(ByVal area As FormatAreas) As FormatEntity
            Return GetTemplate(area, Nothing)
        End Function

        Public Function GetTemplate(ByVal area As FormatAreas, ByVal column As String) As FormatEntity
            ' This FormatEntity is built only to get the key an item with this area and column
            ' would carry; how the key is composed belongs to FormatEntity.
            Dim format As New FormatEntity(area, column)
            ' The sorted list is rebuilt on every call. SortedList.Add throws on a repeated key,
            ' so two items sharing a key make every lookup on this template fail, not just lookups
            ' for that key.
            Dim toSortedListFormat As New SortedList(Of String, FormatEntity)
            For Each item As FormatEntity In Items
                toSortedListFormat.Add(item.Key, item)
            Next

            Dim index As Integer = toSortedListFormat.IndexOfKey(format.Key)
            ' No item with that key gives Nothing, not an exception.
            If index < 0 Then Return Nothing

            Return toSortedListFormat(format.Key)
        End Function

        Public Function GetTemplateValue(ByVal area As FormatAreas) As String
            Return GetTemplateValue(area, Nothing)
        End Function

        Public Function GetTemplateValue(ByVal area As FormatAreas, ByVal column As String) As String
            Dim format As FormatEntity = GetTemplate(area, column)
            ' A missing item and an item whose Value is empty both come back as an empty string.
            If format Is Nothing Then Return String.Empty
            Return format.Value
        End Function
    End Class
End Namespace
