Imports System.IO
Imports C1.C1Zip
Imports Midarel.Entity

Namespace File
    ''' <summary>
    ''' 压缩文件流
    ''' </summary>
    Public Class ZipStream
        Implements System.IDisposable

#Region "字段"
        ''' <summary>
        ''' 压缩文件流
        ''' </summary>
        Private _baseStream As MemoryStream

        ''' <summary>
        ''' 压缩文件
        ''' </summary>
        Private _zip As C1ZipFile
#End Region

#Region "构造函数"
        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal fileName As String)
            ' Opens the archive with an empty password.
            Me.New(fileName, String.Empty)
        End Sub

        ''' <summary>
        ''' 构造函数
        ''' </summary>
        Public Sub New(ByVal fileName As String, ByVal password As String)
            ' The archive is opened in batch mode, which is paired with CloseBatch in Dispose.
            _zip = New C1ZipFile(fileName)
            _zip.Password = password
            _zip.OpenBatch()
        End Sub

#End Region

#Region "属性"
        ''' <summary>
        ''' 输入输出基础流
        ''' </summary>
        Public ReadOnly Property BaseStream() As MemoryStream
            Get
                ' This is Nothing until a Read or Write, and each of those calls replaces it.
                Return _baseStream
            End Get
        End Property
#End Region

#Region "方法"
        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Function Read(ByVal entry As ArchiveFileEntry) As Integer
            Return Me.Read(entry.Name)
        End Function

        ''' <summary>
        ''' 读文件
        ''' </summary>
        Public Function Read(ByVal name As String) As Integer
            ' Returns -1 and leaves BaseStream as it was when the entry does not exist.
            If Me.Exists(name) = False Then
                Return -1
            End If

            ' The entry is extracted to a temporary file and loaded into memory, then the file is
            ' deleted, also when extraction throws.
            Dim tempFile As String = Path.GetTempFileName
            Try
                Me.Extract(name, tempFile)
                Dim bin() As Byte = System.IO.File.ReadAllBytes(tempFile)
                ' A MemoryStream built over the byte array starts at position 0.
                _baseStream = New MemoryStream(bin)
                _baseStream.Seek(0, SeekOrigin.Begin)
                Return bin.Length
            Finally
                System.IO.File.Delete(tempFile)
            End Try
        End Function

        ''' <summary>
        ''' 写文件
        ''' </summary>
        Public Sub Write(ByVal collection As ArchiveFileCollection)
            For Each item As ArchiveFileEntry In collection
                Me.Write(item)
            Next
        End Sub

        ''' <summary>
        ''' 写文件
        ''' </summary>
        Public Sub Write(ByVal entry As ArchiveFileEntry)
            ' Each Write replaces BaseStream with a new, empty stream. The entry content is not
            ' copied into it.
            _baseStream = New MemoryStream
            If entry.IsDirectory OrElse entry.Stream Is Nothing Then
                ' A directory entry, or a file entry read from disk (it holds no stream), is added
                ' by its full path under its entry name.
                _zip.Entries.Add(entry.FullName, entry.Name)
            Else
                Me.Write(entry.Stream, entry.Name)
            End If
        End Sub

        ''' <summary>
        ''' 写文件
        ''' </summary>
        Public Sub Write(ByVal stream As Stream, ByVal name As String)
            ' Rewinds so that the whole stream goes into the archive. The stream must therefore be
            ' seekable.
            stream.Seek(0, SeekOrigin.Begin)
            _zip.Entries.Add(stream, name)
        End Sub

        ''' <summary>
        ''' 文件是否存在
        ''' </summary>
        Public Function Exists(ByVal name As String) As Boolean
            Return _zip.Entries.Contains(name)
        End Function

        ''' <summary>
        ''' 提取文件
        ''' </summary>
        Public Sub Extract(ByVal source As String, ByVal destination As String)
            _zip.Entries.Extract(source, destination)
            ' Resets the extracted file's attributes, for example read-only, so the file can be
            ' read and deleted afterwards.
            System.IO.File.SetAttributes(destination, FileAttributes.Normal)
        End Sub
#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean ' 检测冗余的调用

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If (_zip IsNot Nothing) Then
                        _zip.CloseBatch()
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
