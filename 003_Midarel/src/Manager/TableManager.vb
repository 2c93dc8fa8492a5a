' Builds SQL SELECT statements from table definitions in the file named by the "Table" setting. A
' path ending in .xml is deserialized directly, and any other file is decrypted through
' RijndaelManager first. Load must run before GetCommand or the TableCollection property are used.
' GetCommand takes the first definition matching both name and report type and assembles field,
' filter and order sections from its collections, or returns an empty string when none matches.
' For example, table "T" with no fields, filters or orders yields "SELECT", "*", "FROM", "T" and
' ";" on separate lines.
Imports System.IO
Imports System.Text
Imports PSC.Framework.Util
Imports PSC.Framework.Logging
Imports PSC.Framework.Serialization
Imports PSC.Framework.Security.Cryptography
Imports Midarel.Entity

Namespace Manager

Public Class TableManager

  Private _path As String
  Private _tableCollection As TableCollection

  ''' <summary>
  ''' This is Nothing until Load has run.
  ''' </summary>
  Public ReadOnly Property TableCollection() As TableCollection
    Get
      Return _tableCollection
    End Get
  End Property

  Public Sub New()
    _path = Path.Combine(AppUtils.GetAppPath, AppUtils.GetAppSetting("Table"))
  End Sub

  ''' <summary>
  ''' 加载
  ''' </summary>
  Public Sub Load()

    ' Each call rereads the file and replaces the collection, with no caching.
    If _path.EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
      Dim serializer As New XmlFileSerializer(Of TableCollection)
      _tableCollection = serializer.Deserialize(_path)
    Else
      Using reader As New FileStream(_path, FileMode.Open, FileAccess.Read, FileShare.Read)
        Using writer As New MemoryStream
          ' The buffer is sized to the whole file, and the decrypted bytes collect in the memory
          ' stream before being parsed as XML.
          Dim buffer(reader.Length - 1) As Byte
          reader.Read(buffer, 0, buffer.Length)
          Dim manager As New RijndaelManager
          manager.Decrypt(writer, buffer, "ENCRYPTION_KEY_PLACEHOLDER")
          Using source As New MemoryStream(writer.ToArray)
            Dim serializer As New XmlFileSerializer(Of TableCollection)
            _tableCollection = serializer.Deserialize(source)
          End Using
        End Using
      End Using
    End If
  End Sub

  ''' <summary>
  ''' 获取数据表读取命令
  ''' </summary>
  ''' <param name="tableName">数据表名称</param>
  Public Function GetCommand(ByVal tableName As String, ByVal reportType As ReportType) As String

    For Each table As TableEntity In _tableCollection.Items
      ' The name comparison is ordinal and case-sensitive, and the first definition that matches
      ' both tests is returned.
      If Not String.Equals(table.Name, tableName) _
          OrElse table.ReportType <> reportType Then
        Continue For
      End If
      Dim builder As New StringBuilder
      builder.AppendLine("SELECT")
      builder.AppendLine(GetFieldSection(table))

      builder.AppendLine("FROM")
      builder.AppendLine(tableName)
      ' GetExtractSection supplies the WHERE keyword itself, so nothing is added when there are no
      ' filters.
      If table.ExtractCollection.Count <> 0 Then
        builder.AppendLine(GetExtractSection(table))
      End If

      If table.OrderCollection.Count <> 0 Then
        builder.AppendLine("ORDER BY")
        builder.AppendLine(GetOrderSection(table))
      End If
      builder.AppendLine(";")
      Return builder.ToString
    Next
    Return String.Empty
  End Function

  Private Function GetFieldSection(ByVal table As TableEntity) As String

    ' With no configured fields, every column is selected.
    If table.FieldCollection.Count = 0 Then Return "*"

    Dim items As New List(Of String)
    For Each field As FieldEntity In table.FieldCollection
      If String.IsNullOrEmpty(field.Alias) Then
        items.Add(field.Name)
      Else
        ' For example, field "a" with alias "b" yields "a AS b", and the items are joined by a
        ' comma and a line break.
        items.Add(String.Format("{0} AS {1}", field.Name, field.Alias))
      End If
    Next

    Return String.Join("," & vbCrLf, items.ToArray)
  End Function

  Private Function GetExtractSection(ByVal table As TableEntity) As String

    Dim items As New List(Of String)
    For Each filter As ExtractEntity In table.ExtractCollection
      ' The first filter opens with WHERE and its operator is not written. Later filters are
      ' prefixed by their operator name, so filters x and y with y set to Or give "WHERE x Or y".
      If items.Count = 0 Then
        items.Add("WHERE " & filter.Name)
      Else
        items.Add(filter.OperatorType.ToString & " " & filter.Name)
      End If
    Next

    Return String.Join(" ", items.ToArray)
  End Function

  Private Function GetOrderSection(ByVal table As TableEntity) As String

    Dim items As New List(Of String)
    For Each filter As OrderEntity In table.OrderCollection
      ' Any direction other than Ascending gets " desc", and the entries are joined by commas, for
      ' example "a,b desc".
      If filter.SortDirection = SortDirection.Ascending Then
        items.Add(filter.Name)
      Else
        items.Add(filter.Name & " desc")
      End If
    Next

    Return String.Join(",", items.ToArray)
  End Function

End Class

End Namespace
