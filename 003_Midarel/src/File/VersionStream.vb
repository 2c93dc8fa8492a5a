' Reads and writes a text version file laid out by the template named "Version", loaded for a
' system type when the object is built. Read hands the whole decoded text to the server entity's
' SetRomInformation. Write places server property values into the template's body format string
' and writes the result. The object owns _baseStream, which is a FileStream or a private in-memory
' copy of a caller's stream, and closes it on Dispose. Read and Write each dispose the reader or
' writer wrapped around that stream, so each instance supports one such call.
Imports System.IO
Imports C1.C1Zip
Imports PSC.Framework.Device
Imports Midarel.Entity
Imports PSC.Framework.Util

Namespace File
    Public Class VersionStream
        Implements System.IDisposable

#Region "字段"
        ''' <summary>
        ''' 压缩文件流
        ''' </summary>
        Private _baseStream As Stream = Nothing

        ''' <summary>
        ''' 模板
        ''' </summary>
        Private _template As TemplateEntity = Nothing
#End Region

#Region "构造函数"
        ''' <summary>
        ''' 构造函数
        ''' </summary>
        ''' <param name="fileName">带路径的文件名</param>
        Public Sub New(ByVal fileName As String, ByVal systemType As SystemTypes)
            ' An existing file is opened without truncation, so that Read sees it, and a missing
            ' file is created empty. Write cuts the stream to what it writes.
            _baseStream = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)

            Dim templates As TemplateCollection
            Dim manager As New Manager.TemplateManager
            templates = manager.Load(systemType)
            _template = templates.GetTemplate("Version")
        End Sub

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        ''' <param name="stream">流</param>
        Public Sub New(ByVal stream As Stream, ByVal systemType As SystemTypes)
            ' The caller's stream is copied into a private MemoryStream, so Dispose and the reader
            ' or writer close only the copy, and the caller keeps ownership of the original.
            _baseStream = New MemoryStream()

            ' Copies from the start in 1 KB chunks, wherever the caller left the position; the
            ' source is left at its end.
            stream.Seek(0, SeekOrigin.Begin)
            While stream.Length > stream.Position
                Dim bin(1023) As Byte
                Dim len As Integer = stream.Read(bin, 0, bin.Length)
                _baseStream.Write(bin, 0, len)
            End While
            _baseStream.Seek(0, SeekOrigin.Begin)

            Dim templates As TemplateCollection
            Dim manager As New Manager.TemplateManager
            templates = manager.Load(systemType)
            _template = templates.GetTemplate("Version")
        End Sub
#End Region

#Region "属性"

#End Region

#Region "方法"
        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Function Read(ByVal server As ServerEntity) As Integer
            ' Returns the bytes read. The whole text is passed to SetRomInformation in one piece.
            Dim position As Integer = 0

            Dim encoding As System.Text.Encoding = _template.Encoding
            _template.Items.Sort()

            ' Disposing the reader also closes _baseStream, so a later Read or Write on this
            ' instance cannot use it.
            Using reader As New StreamReader(_baseStream, encoding)
                Dim lines As String = reader.ReadToEnd
                server.SetRomInformation(lines)
                ' Taken before the Using block ends, while the stream is still open; after
                ' ReadToEnd it equals the stream length, byte-order mark included.
                position = CInt(_baseStream.Position)
            End Using
            Return position
        End Function

        ''' <summary>
        ''' 写文件
        ''' </summary>
        Public Sub Write(ByVal server As ServerEntity)
            Dim encoding As System.Text.Encoding = _template.Encoding
            _template.Items.Sort()
            ' Truncates before writing, so a longer earlier content cannot remain after the new
            ' text.
            _baseStream.SetLength(0)
            Using writer As IO.StreamWriter = New IO.StreamWriter(_baseStream, encoding)
                ' The body format is the entry keyed "-1". For example "V{0}\tD{1}" splits on "{"
                ' into 3 pieces, so fields keyed "0" to "2" are looked up and the pieces become
                ' the Format argument array.
                Dim format As String = _template.Items.GetFormatValue(FormatAreas.Body, "-1")
                Dim parameters() As String = format.Split(New Char() {"{"c})
                For index As Integer = 0 To parameters.Length - 1 Step 1
                    Dim field As FormatEntity = _template.Items.GetFormat(FormatAreas.Field, index.ToString)
                    ' A piece with no field entry keeps its raw split text; String.Format uses
                    ' only the pieces its placeholders name.
                    If field IsNot Nothing Then
                        Dim expression As String = field.Value
                        Dim parameter() As String = Nothing
                        ' A comma after the first character marks extra arguments; only the first
                        ' part, split with quote awareness, is used as the property path on
                        ' server.
                        If expression.IndexOf(",") > 0 Then
                            parameter = Midarel.Common.Util.StringUtils.SplitData(expression, ",", """")
                            expression = parameter(0)
                        End If
                        parameters(index) = ReflectionUtils.GetPropertyValue(expression, server).ToString()
                        ' The first SubValue serves as a format string for field.Type; for
                        ' example, type integer with "000" turns 7 into "007".
                        If field.SubValue.Count > 0 Then
                            parameters(index) = ConvertValue(parameters(index), field.Type, field.SubValue.Item(0)).ToString()
                        End If
                    End If
                Next

                Dim line As String = String.Format(_template.Items.GetFormatValue(FormatAreas.Body, "-1"), parameters)
                ' VB strings have no escapes, so "\t" is the two characters backslash and t, and
                ' each occurrence becomes CRLF.
                writer.Write(line.Replace("\t", vbCrLf))
            End Using
        End Sub

        ''' <summary>
        ''' Converts without a format; type names match case-insensitively, and an unlisted type
        ''' yields Nothing.
        ''' </summary>
        Private Function ConvertValue(ByVal parameter As String, ByVal type As String) As Object
            Dim value As Object = Nothing
            Select Case type.ToLower()
                Case "boolean"
                    value = CBool(parameter)
                Case "integer"
                    value = CInt(parameter)
                Case "long"
                    value = CLng(parameter)
                Case "datetime"
                    value = DateTime.Parse(parameter)
                Case "string"
                    value = parameter
            End Select
            Return value
        End Function

        ''' <summary>
        ''' Boolean and string values ignore format; the other types are parsed and then formatted
        ''' with it.
        ''' </summary>
        Private Function ConvertValue(ByVal parameter As String, ByVal type As String, ByVal format As String) As Object
            Dim value As Object = Nothing
            Select Case type.ToLower()
                Case "boolean"
                    value = CBool(parameter)
                Case "integer"
                    value = CInt(parameter).ToString(format)
                Case "long"
                    value = CLng(parameter).ToString(format)
                Case "datetime"
                    value = DateTime.Parse(parameter).ToString(format)
                Case "string"
                    value = parameter
            End Select
            Return value
        End Function
#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean ' 检测冗余的调用

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' disposedValue turns a second Dispose into a no-op; the stream is closed only on the
            ' disposing path.
            If Not Me.disposedValue Then
                If disposing Then
                    If (_baseStream IsNot Nothing) Then
                        _baseStream.Close()
                    End If
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' 添加 Dispose 以便正确处理。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' 请勿更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean) 中。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
