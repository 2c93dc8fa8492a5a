' Converts report text files between layouts described by templates from the inherited Templates
' collection. Read parses a file against the source template. For monthly reports its first two
' lines are split on '/' into collection properties, and each later line is split into a
' ReportEntity from ReportFactory. Output either reads a source file through FileStreamFactory or
' takes a ready collection, derives the target path under WorkDirectory, and writes header and
' body text with String.Format from property values fetched by reflection. WorkDirectory must be
' set before Output is called.
Imports System.IO
Imports System.Text
Imports PSC.Framework.Util
Imports PSC.Framework.Logging
Imports Midarel.Common
Imports Midarel.Common.Util
Imports Midarel.Entity

Namespace Manager

Public Class ReportFileManager
  Inherits AbstractTemplateManager

  Private _workDirectory As String

  Public Property WorkDirectory() As String
    Get
      Return _workDirectory
    End Get
    Set(ByVal value As String)
      _workDirectory = value
    End Set
  End Property

  Public Function Read(ByVal path As String, ByVal reportType As ReportType, ByVal sourceType As String, ByVal isHeaderOnly As Boolean) As ReportCollection

    ' The "MeaterReader" source type selects the MeaterReaderCollection subtype, and the same name
    ' selects the template.
    Dim collection As ReportCollection = If(String.Equals(sourceType, "MeaterReader"), New MeaterReaderCollection, New ReportCollection)
    Dim template As TemplateEntity = Templates.GetTemplate(sourceType)
    Dim encoding As Encoding = template.Encoding
    ' A UTF-8 template encoding is replaced by one built with the byte order mark flag off, as in
    ' the private Output.
    If TypeOf encoding Is UTF8Encoding Then
      encoding = New UTF8Encoding(False)
    End If
    template.Items.Sort()

    Using reader As New StreamReader(path, encoding)

      If reportType = ReportType.Monthly Then
        '==============================================
        ' 解析文件头部
        '==============================================

        Dim format As String = template.Items.GetFormatValue(FormatAreas.Header, "-1")

        ' The array gets one element more than the pieces of the header format split on '{'. For
        ' example, "a{0}b{1}c{2}" gives 4 pieces, so argument has 5 elements and the loop runs
        ' over indexes 0 to 4.
        Dim argument(format.Split(CChar("{")).Length) As Object
        Dim subarguments As New List(Of String)
        ' Header values from both lines are addressed by combined position. For example, lines
        ' "x/y" and "z" make index 2 equal to "z".
        subarguments.AddRange(reader.ReadLine.Split(CChar("/")))
        subarguments.AddRange(reader.ReadLine.Split(CChar("/")))

        For index As Integer = 0 To argument.Length - 1
          ' Header entry i names the collection property to set, and indexes without an entry are
          ' skipped. A value with a comma after its first character is split by SplitData, which
          ' honors double quotes, and only its first part is used as the property name.
          Dim field As FormatEntity = template.Items.GetFormat(FormatAreas.Header, index.ToString)
          If field Is Nothing Then Continue For
          Dim value As String = field.Value
          Dim params As String() = Nothing
          If value.IndexOf(",") > 0 Then
            params = StringUtils.SplitData(value, ",", """")
            value = params(0)
          End If
          ReflectionUtils.SetPropertyValue( _
              value, _
              collection, _
              ConvertValue(subarguments(index), field.Type))
        Next
      End If

      ' For daily reports this returns a collection with no header parsed and no items.
      If isHeaderOnly Then
        Return collection
      End If

      '==============================================
      ' 解析文件主体
      '==============================================

      Dim factory As New ReportFactory
      While Not reader.EndOfStream
        ' Only the first character of Separator splits the line, and column i maps through Field
        ' entry i, so columns without an entry are ignored.
        Dim data As String() = reader.ReadLine.Split(CChar(template.Separator(0)))
        ' Each line gets a new entity from the factory, chosen by source type and report type.
        Dim item As ReportEntity = factory.CreateReport(sourceType, reportType)
        For index As Integer = 0 To data.Length - 1
          Dim field As FormatEntity = template.Items.GetFormat(FormatAreas.Field, index.ToString)
          If field Is Nothing Then Continue For
          Dim value As String = field.Value
          Dim params As String() = Nothing
          If value.IndexOf(",") > 0 Then
            params = StringUtils.SplitData(value, ",", """")
            value = params(0)
          End If
          ReflectionUtils.SetPropertyValue( _
              value, _
              item, _
              ConvertValue(data(index), field.Type))
        Next
        collection.Items.Add(item)
      End While

    End Using
    Return collection
  End Function

  Public Sub Output(ByVal path As String, ByVal reportType As ReportType)
    Output(path, reportType, Nothing)
  End Sub

  Public Sub Output(ByVal path As String, ByVal reportType As ReportType, ByVal localStream As Stream)

    ' 创建文件读取流对象
    Dim factory As New File.FileStreamFactory
    Dim collection As New ReportCollection
    Dim sourceType As String = String.Empty
    ' 否则通过工厂类创建
    Using reader As File.AbstractFileStream = factory.CreateFileStream(reportType, path, localStream)

      ' 文件不存在
      If reader Is Nothing Then Return
      ' 获取原文件类型
      If TypeOf reader Is File.MeaterReaderFileStream Then collection = New MeaterReaderCollection
      reader.Read(collection)
      ' The source type is the reader's class name with "FileStream" removed, so
      ' MeaterReaderFileStream gives "MeaterReader", which then selects the output template.
      sourceType = reader.GetType.Name.Replace("FileStream", String.Empty)
    End Using

    ' 根据设置内容输出文件
    Output(path, reportType, sourceType, collection)

  End Sub

  Public Sub Output(ByVal path As String, ByVal reportType As ReportType, ByVal sourceType As String, ByVal collection As ReportCollection)

    Dim template As TemplateEntity = Templates.GetTemplate(sourceType)
    ' By default the file goes to WorkDirectory, named after the source file plus the template
    ' extension. For example, work folder "D:\w", source "in\r01.csv" and extension ".txt" give
    ' "D:\w\r01.txt".
    Dim outputPath As String = String.Format("{0}\{1}{2}", _workDirectory, IO.Path.GetFileNameWithoutExtension(path), template.Extension)
    ' If Directory has a non-empty entry at the report type's numeric value (Daily 1, Monthly 2),
    ' the file is placed in that subfolder instead.
    If template.Directory.Count > reportType AndAlso Not String.IsNullOrEmpty(template.Directory(reportType)) Then
      outputPath = String.Format("{0}\{1}\{2}", _workDirectory, template.Directory(reportType), IO.Path.GetFileName(outputPath))
    End If
    If Not Directory.Exists(IO.Path.GetDirectoryName(outputPath)) Then
      Directory.CreateDirectory(IO.Path.GetDirectoryName(outputPath))
    End If
    Output(outputPath, reportType, template, collection)

  End Sub

  Private Sub Output(ByVal path As String, ByVal reportType As ReportType, ByVal template As TemplateEntity, ByVal collection As ReportCollection)

    Dim encoding As Encoding = template.Encoding
    If TypeOf encoding Is UTF8Encoding Then
      encoding = New UTF8Encoding(False)
    End If
    template.Items.Sort()

    ' The target file is overwritten, not appended to.
    Using writer As New StreamWriter(path, False, encoding)

      '==============================================
      ' 输出文本内容
      '==============================================
      If reportType <> ReportType.Daily Then
        Dim format As String = template.Items.GetFormatValue(FormatAreas.Header, "-1")
        Dim argument(format.Split(CChar("{")).Length) As Object
        For index As Integer = 0 To argument.Length - 1
          Dim field As FormatEntity = template.Items.GetFormat(FormatAreas.Header, index.ToString)
          If field Is Nothing Then Continue For
          Dim value As String = field.Value
          Dim params As String() = Nothing
          If value.IndexOf(",") > 0 Then
            params = StringUtils.SplitData(value, ",", """")
            value = params(0)
          End If

          argument(index) = ReflectionUtils.GetPropertyValue(value, collection)
          If params IsNot Nothing AndAlso params.Length > 1 Then
            ' With a second comma part, the value is passed with SubValue to ManufactureParameter
            ' before formatting.
            ManufactureParameter(params(1), argument(index), field.SubValue, False)
          End If
        Next
        Dim head As String = String.Format(template.Items.GetFormatValue(FormatAreas.Header, "-1"), argument)
        ' The literal two characters \t become a line break in the header, while in the body they
        ' become a tab.
        writer.Write(head.Replace("\t", vbCrLf))
      End If
      Dim bodyTemplate As String = template.Items.GetFormatValue(FormatAreas.Body, "-1")
      ' The slot count is the number of pieces after splitting the body template on '{'. For
      ' example, "{0}\t{1}" gives 3 slots, and each slot with a Field entry is overwritten by that
      ' entry's formatted value.
      Dim fields As String() = bodyTemplate.Split(CChar("{"))
      For Each item As ReportEntity In collection.Items
        For index As Integer = 0 To fields.Length - 1
          Dim field As FormatEntity = template.Items.GetFormat(FormatAreas.Field, index.ToString)
          If field Is Nothing Then Continue For
          Dim value As String = field.Value
          Dim params As String() = Nothing
          If value.IndexOf(",") > 0 Then
            params = StringUtils.SplitData(value, ",", """")
            value = params(0)
          End If
          ' Each value becomes text first. When the second part is "format", in any letter case,
          ' SubValue(0) is also passed to GlobalizeParameter as the number or date format.
          fields(index) = ReflectionUtils.GetPropertyValue(value, item).ToString
          If params IsNot Nothing AndAlso params.Length > 1 Then
            ManufactureParameter(params(1), fields(index), field.SubValue, False)
            If String.Equals(params(1).ToLower, "format") Then
              GlobalizeParameter(field.Type, fields(index), field.SubValue(0))
            Else
              GlobalizeParameter(field.Type, fields(index))
            End If
          Else
            GlobalizeParameter(field.Type, fields(index))
          End If

        Next
        Dim body As String = String.Format(template.Items.GetFormatValue(FormatAreas.Body, "-1"), fields)
        body = body.Replace("\t", vbTab)
        ' Trailing tabs are trimmed while a final CRLF is kept, so "a\tb\t\t" plus CRLF becomes
        ' "a\tb" plus CRLF. Each pass also removes every CRLF inside the body.
        While body.Replace(vbCrLf, String.Empty).EndsWith(vbTab)
          If body.EndsWith(vbCrLf) Then
            body = body.Replace(vbCrLf, String.Empty)
            body = body.Substring(0, body.Length - 1) & vbCrLf
          Else
            body = body.Substring(0, body.Length - 1)
          End If
        End While
        writer.Write(body)
      Next

    End Using
  End Sub

  Private Sub GlobalizeParameter(ByVal type As String, ByRef value As String)
    ' Normalizes the value with no explicit format string.
    GlobalizeParameter(type, value, String.Empty)
  End Sub

  Private Sub GlobalizeParameter(ByVal type As String, ByRef value As String, ByVal format As String)

    ' The type name is matched ignoring case, and other types leave the value unchanged. Text that
    ' fails to parse under the current culture stays as it is. Parsed values are rewritten in the
    ' invariant culture, so "1,5" read as single in a comma-decimal culture becomes "1.5".
    Select Case type.ToLower
      Case "single"
        If Single.TryParse(value, 0.0F) Then
          Dim result As Single = Single.Parse(value)
          Dim provider As IFormatProvider = Globalization.CultureInfo.InvariantCulture
          If String.IsNullOrEmpty(format) Then
            value = result.ToString(provider)
          Else
            value = result.ToString(format, provider)
          End If
        End If
      Case "double"
        If Double.TryParse(value, 0.0) Then
          Dim result As Double = Double.Parse(value)
          Dim provider As IFormatProvider = Globalization.CultureInfo.InvariantCulture
          If String.IsNullOrEmpty(format) Then
            value = result.ToString(provider)
          Else
            value = result.ToString(format, provider)
          End If
        End If
      Case "datetime"
        If Date.TryParse(value, Date.MinValue) Then
          Dim result As Date = Date.Parse(value)
          Dim provider As IFormatProvider = Globalization.CultureInfo.InvariantCulture
          If String.IsNullOrEmpty(format) Then
            ' Without a format, the invariant culture's general pattern applies, such as
            ' "03/15/2024 14:05:00".
            value = result.ToString(provider)
          Else
            value = result.ToString(format, provider)
          End If
        End If
    End Select

  End Sub

End Class

End Namespace
