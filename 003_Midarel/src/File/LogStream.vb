' Reads and writes log text with the "Log" template loaded for a system type. The constructors
' match ActualFileStream's: open the file for reading and writing or copy a caller's stream into
' memory, then load the template. Read splits every line on the first separator character and
' fills LogEntity properties by matching field indexes to Field-area formats. Write empties the
' stream and renders each entity through the Body format stored under column "-1". Both Read and
' Write close the underlying stream when their reader or writer is disposed, so each instance
' supports one of those calls, once.
Imports System.IO
Imports System.Text
Imports Midarel.Common

Imports Midarel.Entity
Imports Midarel.Manager
Imports Midarel.Common.Util
Imports PSC.Framework.Util

Namespace File
    Public Class LogStream
            Implements IDisposable

        Private _baseStream As Stream
        Private _template As TemplateEntity

        Public Sub New(ByVal fileName As String, ByVal systemType As SystemTypes)
            _baseStream = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)

            Dim tm As New TemplateManager
            Dim tc As TemplateCollection = tm.Load(systemType)
            _template = tc.GetTemplate("Log")
        End Sub

        Public Sub New(ByVal stream As Stream, ByVal systemType As SystemTypes)
            _baseStream = New MemoryStream
            ' Copies the caller's stream from its start in 1 KB blocks; the source must be
            ' seekable and stays owned by the caller.
            stream.Seek(0, SeekOrigin.Begin)
            While stream.Length > stream.Position
                Dim byts(1023) As Byte
                Dim count As Integer = stream.Read(byts, 0, byts.Length)
                _baseStream.Write(byts, 0, count)
            End While
            _baseStream.Seek(0, SeekOrigin.Begin)

            Dim tm As New TemplateManager
            Dim tc As TemplateCollection = tm.Load(systemType)
            _template = tc.GetTemplate("Log")
        End Sub

        Public Function Read(ByVal collection As LogCollection) As Integer
            Dim readByts As Integer = 0
            Dim textEncoding As Encoding = _template.Encoding

            _template.Items.Sort()

            Using sr As StreamReader = New StreamReader(_baseStream, textEncoding)
                ' Unlike ActualFileStream, no header line is skipped and no line is filtered out.
                While Not sr.EndOfStream
                    Dim temp As String = sr.ReadLine()
                    ' CChar keeps only the first character of Separator, so a multi-character
                    ' separator splits on its first character alone.
                    Dim fields() As String = temp.Split(CChar(_template.Separator))
                    Dim entity As LogEntity = New LogEntity

                    For i As Integer = 0 To fields.Length - 1
                        Dim format As FormatEntity = _template.Items.GetFormat(FormatAreas.Field, i.ToString)
                        If format Is Nothing Then Continue For

                        Dim key As String = format.Value
                        Dim sections() As String = Nothing
                        ' A comma at position 0 does not count; otherwise the property name is the
                        ' first comma-separated section, with double quotes as the quoting
                        ' character.
                        If key.IndexOf(",") > 0 Then
                            sections = StringUtils.SplitData(key, ",", """")
                            key = sections(0)
                        End If
                        ReflectionUtils.SetPropertyValue(key, entity, ConvertValue(fields(i), format.Type))
                    Next

                    collection.Add(entity)
                End While
                readByts = CInt(_baseStream.Position)
            End Using

            Return readByts
        End Function

        Public Sub Write(ByVal collection As LogCollection)
            Dim textEncoding As Encoding = _template.Encoding

            _template.Items.Sort()
            ' The file is opened without truncation for Read; Write cuts it to what it writes.
            _baseStream.SetLength(0)

            Using sw As StreamWriter = New StreamWriter(_baseStream, textEncoding)
                ' The Body format string is split on "{" only to size the field array: "{0},{1}"
                ' gives three pieces, so Field columns 0, 1 and 2 are looked up. A slot without a
                ' Field format keeps its split text.
                Dim fields() As String = _template.Items.GetFormatValue(FormatAreas.Body, "-1").Split("{"c)

                For Each entity As LogEntity In collection
                    For i As Integer = 0 To fields.Length - 1
                        Dim format As FormatEntity = _template.Items.GetFormat(FormatAreas.Field, i.ToString)
                        If format Is Nothing Then Continue For

                        Dim key As String = format.Value
                        Dim sections() As String = Nothing
                        If key.IndexOf(",") > 0 Then
                            sections = StringUtils.SplitData(key, ",", """")
                            key = sections(0)
                        End If

                        ' The same array is reused for every entity, so each slot with a format is
                        ' overwritten per entity. A property value of Nothing makes ToString
                        ' throw.
                        fields(i) = ReflectionUtils.GetPropertyValue(key, entity).ToString
                    Next

                    Dim text As String
                    ' The Body string is the String.Format pattern, so {n} takes slot n of the
                    ' array filled above.
                    text = String.Format(_template.Items.GetFormatValue(FormatAreas.Body, "-1"), fields)
                    ' VB strings have no escapes, so this replaces the two characters backslash
                    ' and t with CR LF. No other separator is written between entities, so the
                    ' Body must carry its own line break.
                    sw.Write(text.Replace("\t", ControlChars.CrLf))
                Next
            End Using
        End Sub

        Private Function ConvertValue(ByVal parameter As String, ByVal type As String) As Object
            Dim result As Object = Nothing
            Select Case type.ToLower
                Case "boolean" : result = CBool(parameter)
                Case "integer" : result = CInt(parameter)
                Case "long" : result = CLng(parameter)
                Case "datetime" : result = DateTime.Parse(parameter)
                Case "string" : result = parameter
            End Select
            Return result
        End Function

#Region "IDisposable"

#Region "成员"
        Private disposedValue As Boolean = False        ' 检测冗余的调用
#End Region

#Region "Dispose(在子类中重写Dispose方法)"
        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If _baseStream IsNot Nothing Then
                        ' The stream is closed and then disposed explicitly; a second Dispose call
                        ' skips both.
                        _baseStream.Close()
                        _baseStream.Dispose()
                    End If
                End If
            End If
            Me.disposedValue = True
        End Sub
#End Region

#Region " IDisposable Support "
        ' Visual Basic 添加此代码是为了正确实现可处置模式。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' 不要更改此代码。请把清除代码放入上面的 Dispose(ByVal disposing As Boolean) 中。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#End Region

    End Class
End Namespace
