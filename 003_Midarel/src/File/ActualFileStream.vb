' Parses a delimited text file into ActualFileEntity objects using the "Actual" template loaded
' for a given system type. A constructor either opens the named file for reading and writing or
' copies a caller's stream into a private memory buffer, and then loads the template. Read
' discards the first line, splits each later line on the template's separator characters and
' matches each field index to a Field-area format for that column. That format names the entity
' property and its Type selects the conversion. The StreamReader in Read closes the underlying
' stream when it is disposed, so a second Read on the same instance cannot succeed.
Imports System.IO
Imports System.Text
Imports Midarel.Common

Imports Midarel.Entity
Imports Midarel.Manager
Imports Midarel.Common.Util
Imports PSC.Framework.Util

Namespace File
    Public Class ActualFileStream
            Implements IDisposable

        Private _baseStream As Stream
        Private _template As TemplateEntity

        Public Sub New(ByVal fileName As String, ByVal systemType As SystemTypes)
            ' OpenOrCreate creates an empty file when none exists, which then yields no entities.
            _baseStream = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)

            Dim tm As New TemplateManager
            Dim tc As TemplateCollection = tm.Load(systemType)
            _template = tc.GetTemplate("Actual")
        End Sub

        Public Sub New(ByVal stream As Stream, ByVal systemType As SystemTypes)
            ' The whole source is copied from its start in 1 KB blocks, whatever its current
            ' position; the Length and Position checks need a seekable source, and the caller
            ' keeps ownership of it.
            _baseStream = New MemoryStream
            stream.Seek(0, SeekOrigin.Begin)
            While stream.Length > stream.Position
                Dim byts(1023) As Byte
                Dim count As Integer = stream.Read(byts, 0, byts.Length)
                _baseStream.Write(byts, 0, count)
            End While
            _baseStream.Seek(0, SeekOrigin.Begin)

            Dim tm As New TemplateManager
            Dim tc As TemplateCollection = tm.Load(systemType)
            _template = tc.GetTemplate("Actual")
        End Sub

        Public Function Read(ByVal collection As ActualFileCollection) As Integer
            Dim readByts As Integer = 0
            Dim textEncoding As Encoding = _template.Encoding

            _template.Items.Sort()

            Using sr As StreamReader = New StreamReader(_baseStream, textEncoding)
                ' The first line is read and discarded as a header.
                sr.ReadLine()
                While Not sr.EndOfStream
                    Dim entity As New ActualFileEntity
                    Dim fields() As String
                    Dim temp As String

                    temp = sr.ReadLine()
                    ' Lines holding none of the separator characters, such as blank lines, are
                    ' skipped; every character of Separator counts, so ",;" splits on either one.
                    If temp.IndexOfAny(_template.Separator.ToCharArray) < 0 Then Continue While

                    fields = temp.Split(_template.Separator.ToCharArray)
                    For i As Integer = 0 To fields.Length - 1
                        ' Field i is matched to the format whose column is i as text; for example
                        ' the third field looks up column "2". Fields without a format are
                        ' ignored.
                        Dim format As FormatEntity = _template.Items.GetFormat(FormatAreas.Field, i.ToString)
                        If format Is Nothing Then Continue For

                        Dim key As String = format.Value
                        Dim sections() As String = Nothing
                        ' A comma at position 0 does not count. For a value like Name,"x,y" the
                        ' property name is the first section, split with double quotes as the
                        ' quoting character.
                        If key.IndexOf(",") > 0 Then
                            sections = StringUtils.SplitData(key, ",", """")
                            key = sections(0)
                        End If
                        ' ConvertValue returns Nothing for a Type it does not recognise, and that
                        ' Nothing is passed on as the property value.
                        ReflectionUtils.SetPropertyValue(key, entity, ConvertValue(fields(i), format.Type))
                    Next

                    collection.Add(entity)
                End While
                ' Taken from the underlying stream after the last line, so once the reader reaches
                ' the end it equals the stream length.
                readByts = CInt(_baseStream.Position)
            End Using

            Return readByts
        End Function

        ''' <summary>
        ''' Type names match in any letter case; CBool, CInt and CLng throw InvalidCastException on
        ''' text they cannot convert, and DateTime.Parse uses the current culture.
        ''' </summary>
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

        ''' <summary>
        ''' Parses numbers and dates the same way, then turns them back into text with the given
        ''' format string; booleans and strings are returned unformatted.
        ''' </summary>
        Private Function ConvertValue(ByVal parameter As String, ByVal type As String, ByVal format As String) As Object
            Dim result As Object = Nothing
            Select Case type.ToLower
                Case "boolean" : result = CBool(parameter)
                Case "integer" : result = CInt(parameter).ToString(format)
                Case "long" : result = CLng(parameter).ToString(format)
                Case "datetime" : result = DateTime.Parse(parameter).ToString(format)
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
                    If _baseStream IsNot Nothing Then _baseStream.Close()
                End If
            End If
            ' Marks the object as disposed even on a later call that has nothing left to close.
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
