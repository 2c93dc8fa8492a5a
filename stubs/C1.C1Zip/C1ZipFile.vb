' Stand-in for C1.C1Zip (ComponentOne's zip library, not to be had): a zip file on disk whose
' entries are added, found and extracted, optionally under a password; DotNetZip does the zip work.
Imports System.IO
Imports Ionic.Zip

Public Class C1ZipFile

    Private ReadOnly _fileName As String
    Private _zip As ZipFile
    Private _batch As Boolean
    Private _changed As Boolean
    Private ReadOnly _entries As C1ZipEntryCollection

    ''' <summary>Works on the zip file fileName; one that does not exist is written with the first change.</summary>
    Public Sub New(ByVal fileName As String)
        _fileName = fileName
        _entries = New C1ZipEntryCollection(Me)
    End Sub

    ''' <summary>The password of entries added from now on and of encrypted entries read; empty for none.</summary>
    Public Property Password As String

    Public ReadOnly Property Entries() As C1ZipEntryCollection
        Get
            Return _entries
        End Get
    End Property

    ''' <summary>Holds changes in memory until CloseBatch, instead of writing the file after each.</summary>
    Public Sub OpenBatch()
        _batch = True
    End Sub

    ''' <summary>Writes the changes held since OpenBatch and lets go of the file.</summary>
    Public Sub CloseBatch()
        _batch = False
        Save()
        If _zip IsNot Nothing Then _zip.Dispose()
        _zip = Nothing
    End Sub

    ''' <summary>The zip as read from the file, or a new one while there is no file.</summary>
    Friend ReadOnly Property Zip() As ZipFile
        Get
            If _zip Is Nothing Then
                _zip = If(System.IO.File.Exists(_fileName), ZipFile.Read(_fileName), New ZipFile(_fileName))
            End If
            Return _zip
        End Get
    End Property

    Friend Sub Changed()
        _changed = True
        If Not _batch Then Save()
    End Sub

    ''' <summary>Writes pending changes; the file is read again when next used.</summary>
    Friend Sub Save()
        If Not _changed Then Return
        _zip.Save()
        _zip.Dispose()
        _zip = Nothing
        _changed = False
    End Sub

End Class

Public Class C1ZipEntryCollection

    Private ReadOnly _owner As C1ZipFile

    Friend Sub New(ByVal owner As C1ZipFile)
        _owner = owner
    End Sub

    ''' <summary>Adds a file, or a folder when fileName names one, as entryName; an entry of that name is replaced.</summary>
    Public Sub Add(ByVal fileName As String, ByVal entryName As String)
        If Directory.Exists(fileName) Then
            Remove(entryName)
            _owner.Zip.AddDirectoryByName(entryName)
            _owner.Changed()
        Else
            Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                Add(stream, entryName)
            End Using
        End If
    End Sub

    ''' <summary>Adds what is left in stream as entryName; an entry of that name is replaced.</summary>
    Public Sub Add(ByVal stream As Stream, ByVal entryName As String)
        Dim content As New MemoryStream()
        stream.CopyTo(content)
        Remove(entryName)
        Dim entry As ZipEntry = _owner.Zip.AddEntry(entryName, content.ToArray())
        If Not String.IsNullOrEmpty(_owner.Password) Then
            entry.Password = _owner.Password
            entry.Encryption = EncryptionAlgorithm.PkzipWeak
        End If
        _owner.Changed()
    End Sub

    Public Function Contains(ByVal entryName As String) As Boolean
        Return _owner.Zip.ContainsEntry(entryName)
    End Function

    ''' <summary>Writes the entry's content to destFileName, replacing that file.</summary>
    Public Sub Extract(ByVal entryName As String, ByVal destFileName As String)
        _owner.Save()
        Dim entry As ZipEntry = _owner.Zip(entryName)
        If entry Is Nothing Then
            Throw New ArgumentException("The zip file has no entry " & entryName & ".", "entryName")
        End If
        Using output As New FileStream(destFileName, FileMode.Create, FileAccess.Write)
            If entry.UsesEncryption Then
                entry.ExtractWithPassword(output, _owner.Password)
            Else
                entry.Extract(output)
            End If
        End Using
    End Sub

    Private Sub Remove(ByVal entryName As String)
        If _owner.Zip.ContainsEntry(entryName) Then _owner.Zip.RemoveEntry(entryName)
    End Sub

End Class
