Imports System.IO
Imports Midarel.Entity
Imports Midarel.File

Public Class ZipStreamTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder per test instance, which Dispose removes along with everything in it.
    ''' </summary>
    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly _data As String = Path.Combine(_root, "data")
    Private ReadOnly _zip As String = Path.Combine(_root, "out.zip")

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(_data, "sub"))
        System.IO.File.WriteAllText(Path.Combine(_data, "a.txt"), "alpha")
        System.IO.File.WriteAllText(Path.Combine(_data, "sub", "b.txt"), "beta")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_root, True)
    End Sub

    Private Function Entry(ByVal ParamArray parts() As String) As String
        ' Entry names use the platform separator, matching the names AddAllFiles produces.
        Return String.Join(Path.DirectorySeparatorChar, parts)
    End Function

    Private Sub WriteFolder(ByVal password As String)
        Dim files As New ArchiveFileCollection()
        ' Level 1 makes entry names start with the data folder, so a.txt is stored as data/a.txt.
        files.AddAllFiles(_data, 1)
        Using zip As New ZipStream(_zip, password)
            zip.Write(files)
        End Using
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("secret")>
    Public Sub WritesFindsReadsAndExtractsAFolder(ByVal password As String)
        WriteFolder(password)
        Using zip As New ZipStream(_zip, password)
            ' Folder entries are named with a trailing separator.
            Assert.True(zip.Exists(Entry("data", "sub") & Path.DirectorySeparatorChar))
            Assert.False(zip.Exists(Entry("data", "c.txt")))
            ' Read returns the entry's length, 4 bytes for "beta", and leaves its content readable
            ' from BaseStream. A missing entry gives -1 instead of throwing.
            Assert.Equal(4, zip.Read(Entry("data", "sub", "b.txt")))
            Assert.Equal("beta", New StreamReader(zip.BaseStream).ReadToEnd())
            Assert.Equal(-1, zip.Read(Entry("data", "c.txt")))
            Dim target As String = Path.Combine(_root, "a.out")
            ' Extract writes the named entry to a file path outside the archive.
            zip.Extract(Entry("data", "a.txt"), target)
            Assert.Equal("alpha", System.IO.File.ReadAllText(target))
        End Using
    End Sub

    <Fact>
    Public Sub EncryptedEntriesNeedTheirPassword()
        WriteFolder("secret")
        Using zip As New ZipStream(_zip, "wrong")
            ' Entry names stay visible under a wrong password; only reading the content throws.
            Assert.True(zip.Exists(Entry("data", "a.txt")))
            Assert.ThrowsAny(Of Exception)(Function() zip.Read(Entry("data", "a.txt")))
        End Using
    End Sub

End Class
