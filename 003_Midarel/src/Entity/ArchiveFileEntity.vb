' Builds archive entry lists either from a local directory tree or from FTP files, one entry per
' file or folder. Local entries read their metadata from disk. Their Name is their path relative
' to a base folder, derived from their nesting level by walking up parent folders. AddAllFiles
' recurses with the level rising by one per folder depth, so names come out relative to the parent
' of the starting folder. FTP entries instead copy their source stream into memory and are named
' after the remote path.
Imports System.IO
Imports PSC.Framework
Imports PSC.Framework.Net.Ftp

Namespace Entity

    Public Class ArchiveFileCollection
        Inherits Collections.GenericCollection(Of ArchiveFileEntry)

        Public Sub AddAllFiles(ByVal path As String, ByVal level As Integer)
            AddAllFiles(path, level, "*.*", True, "*")
        End Sub

        Public Sub AddAllFiles(ByVal path As String, ByVal level As Integer, ByVal isDirectory As Boolean)
            AddAllFiles(path, level, "*.*", isDirectory, "*")
        End Sub

        Public Sub AddAllFiles(ByVal path As String, ByVal level As Integer, ByVal filePattern As String)
            AddAllFiles(path, level, filePattern, True, "*")
        End Sub

        Public Sub AddAllFiles(ByVal path As String, ByVal level As Integer, ByVal isDirectory As Boolean, ByVal folderPattern As String)
            AddAllFiles(path, level, "*.*", isDirectory, folderPattern)
        End Sub

        ''' <summary>
        ''' Trace with root C:\data and level 1. The folder itself becomes a level 0 entry named
        ''' data\, and a file a.txt becomes level 1 named data\a.txt. Subfolder sub is then recursed
        ''' at level 2, giving data\sub\ and data\sub\b.txt.
        ''' </summary>
        Public Sub AddAllFiles(ByVal path As String, ByVal level As Integer, ByVal filePattern As String, ByVal isDirectory As Boolean, ByVal folderPattern As String)
            Dim di As New DirectoryInfo(path)
            ' isDirectory only controls whether the starting folder gets its own entry; nested
            ' folders are always added because the recursion passes True.
            If isDirectory Then
                Add(New ArchiveFileEntry(path, level - 1))
            End If
            For Each fi As FileInfo In di.GetFiles(filePattern)
                Add(New ArchiveFileEntry(fi.FullName, level))
            Next fi
            ' folderPattern filters subfolders at every depth, and filePattern is applied again
            ' inside each folder visited.
            For Each FolderInfo As DirectoryInfo In di.GetDirectories(folderPattern)
                AddAllFiles(FolderInfo.FullName, level + 1, filePattern, True, folderPattern)
            Next
        End Sub

        Public Sub AddFtpFiles(ByVal files As IEnumerable(Of FtpFile))
            For Each ftpFile As FtpFile In files
                Dim remotePath As String = ftpFile.RemoteFileName
                ' Dropping one leading separator makes the remote path relative, so the entry's
                ' FullName and Name do not begin at a root.
                If remotePath.StartsWith(Path.DirectorySeparatorChar) _
                OrElse remotePath.StartsWith("/") Then
                    remotePath = remotePath.Substring(1)
                End If
                ' The entry keeps its own in-memory copy of the data, not the FtpFile's stream.
                Add(New ArchiveFileEntry(remotePath, ftpFile.LocalStream))
            Next
        End Sub

    End Class

    Public Class ArchiveFileEntry
        Inherits AbstractEntity

        Dim _attributes As FileAttributes
        Dim _creationTime As DateTime
        Dim _fullName As String
        Dim _lastAccessTime As DateTime
        Dim _lastWriteTime As DateTime
        Dim _level As Integer
        Dim _length As Long
        Dim _name As String
        Dim _stream As Stream

        Public Property Attributes() As FileAttributes
            Get
                Return _attributes
            End Get
            Set(ByVal Value As FileAttributes)
                _attributes = Value
            End Set
        End Property
        Public Property CreationTime() As DateTime
            Get
                Return _creationTime
            End Get
            Set(ByVal Value As DateTime)
                _creationTime = Value
            End Set
        End Property
        Public ReadOnly Property DirectoryName() As String
            Get
                Return Path.GetDirectoryName(_fullName)
            End Get
        End Property
        Public ReadOnly Property Extension() As String
            Get
                Return Path.GetExtension(_fullName)
            End Get
        End Property
        Public ReadOnly Property FullName() As String
            Get
                Return _fullName
            End Get
        End Property
        ''' <summary>
        ''' Not stored: each get or set opens a FileInfo on FullName and reads or changes the
        ''' read-only attribute on disk.
        ''' </summary>
        Public Property IsReadOnly() As Boolean
            Get
                Dim rInfo As New FileInfo(_fullName)
                Return rInfo.IsReadOnly
            End Get

            Set(ByVal Value As Boolean)
                Dim rInfo As New FileInfo(_fullName)
                rInfo.IsReadOnly = Value
            End Set
        End Property
        Public ReadOnly Property IsDirectory() As Boolean
            Get
                ' Whether an entry is a directory comes only from a trailing separator, which the
                ' path constructor appends for existing folders.
                Return _fullName.EndsWith(Path.DirectorySeparatorChar)
            End Get
        End Property
        Public Property LastAccessTime() As DateTime
            Get
                Return _lastAccessTime
            End Get
            Set(ByVal Value As DateTime)
                _lastAccessTime = Value
            End Set
        End Property
        Public Property LastWriteTime() As DateTime
            Get
                Return _lastWriteTime
            End Get
            Set(ByVal Value As DateTime)
                _lastWriteTime = Value
            End Set
        End Property
        Public ReadOnly Property Length() As Long
            Get
                Return _length
            End Get
        End Property
        Public Property Level() As Integer
            Get
                Return _level
            End Get
            Set(ByVal Value As Integer)
                _level = Value
            End Set
        End Property
        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Stream() As Stream
            Get
                Return _stream
            End Get
        End Property

        ''' <summary>
        ''' Branches on what exists on disk at construction time. GetEntryName reads _level,
        ''' _fullName and IsDirectory, so those must be set before it is called.
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal level As Integer)
            _level = level
            If Directory.Exists(path) Then
                Dim di As New DirectoryInfo(path)
                _attributes = di.Attributes
                ' Creation time is stored as UTC, while the access and write times below are
                ' stored as local time.
                _creationTime = di.CreationTimeUtc
                If Not path.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                    path += System.IO.Path.DirectorySeparatorChar
                End If
                _fullName = path
                _lastAccessTime = di.LastAccessTime
                _lastWriteTime = di.LastWriteTime
                _name = GetEntryName(path)
            ElseIf IO.File.Exists(path) Then
                Dim fi As New FileInfo(path)
                _attributes = fi.Attributes
                _creationTime = fi.CreationTimeUtc
                _fullName = path
                _lastAccessTime = fi.LastAccessTime
                _lastWriteTime = fi.LastWriteTime
                _length = fi.Length
                _name = GetEntryName(path)
            Else
                ' Paths missing on disk keep zero times and length. Their Name is just the last
                ' segment after '/' is converted to the platform separator, and the level plays no
                ' part.
                _fullName = path
                _name = System.IO.Path.GetFileName(path.Replace("/", System.IO.Path.DirectorySeparatorChar))
            End If
        End Sub

        Public Sub New(ByVal path As String, ByVal stream As Stream)
            _fullName = path
            _name = System.IO.Path.GetFileName(path)
            ' Copies from position 0 in 1 KB chunks until Position reaches Length, so the source
            ' must be seekable and report its length. The copy is rewound afterwards so readers
            ' start at the beginning.
            _stream = New MemoryStream
            stream.Seek(0, SeekOrigin.Begin)
            While stream.Length > stream.Position
                Dim bytes(1023) As Byte
                Dim count As Integer = stream.Read(bytes, 0, bytes.Length)
                _stream.Write(bytes, 0, count)
            End While
            _length = _stream.Length
            _stream.Seek(0, SeekOrigin.Begin)
            ' No disk metadata exists for streamed entries, so all three times are the moment of
            ' construction, and the level stays 0.
            _creationTime = DateTime.Now
            _lastWriteTime = DateTime.Now
            _lastAccessTime = DateTime.Now
        End Sub

        ''' <summary>
        ''' Length arrives as Integer, so it cannot exceed Integer.MaxValue.
        ''' </summary>
        Public Sub New(ByVal path As String, ByVal level As Integer, ByVal attribute As System.IO.FileAttributes, ByVal lastWriteTime As System.DateTime, ByVal length As Integer)
            _fullName = path
            _level = level
            _attributes = attribute
            _lastWriteTime = lastWriteTime
            _length = length
            ' Name uses the supplied level the same way as disk entries, although nothing is read
            ' from disk here.
            _name = GetEntryName(path)
        End Sub

        ''' <summary>
        ''' Walks up _level parent folders, prepending each folder name except the drive root. For
        ''' example, C:\data\sub\a.txt at level 2 collects sub, then data, and gives data\sub\a.txt;
        ''' at level 0 it gives just a.txt.
        ''' </summary>
        Private Function GetEntryName(ByVal entryPath As String) As String
            Dim prefix As String = String.Empty
            Dim i As Integer = _level - 1
            Do While (i >= 0)
                Dim di As New DirectoryInfo(entryPath)
                Dim itemName As String = di.Parent.Name
                ' For a root such as C:\, DirectoryInfo.Name equals what GetPathRoot returns, so
                ' the root is skipped instead of being added as a prefix.
                If Not String.Equals(itemName, Path.GetPathRoot(_fullName), StringComparison.InvariantCultureIgnoreCase) Then
                    If Not String.IsNullOrEmpty(prefix) Then
                        prefix = di.Parent.Name + Path.DirectorySeparatorChar + prefix
                    Else
                        prefix = di.Parent.Name
                    End If
                End If
                entryPath = di.Parent.FullName
                i -= 1
            Loop
            If Not String.IsNullOrEmpty(prefix) Then
                prefix += Path.DirectorySeparatorChar
            End If
            ' DirectoryInfo ignores the trailing separator, so Name is the folder's own name; one
            ' separator is added back so directory names end like data\sub\.
            If Me.IsDirectory Then
                Dim di As New DirectoryInfo(_fullName)
                Return prefix + di.Name + Path.DirectorySeparatorChar
            End If
            Return prefix + Path.GetFileName(_fullName)
        End Function

    End Class

End Namespace
