' Builds file mappings from a folder's files and finds the mapping that applies to a given file
' path. SetFileMapping adds one entry per file and marks each as monthly or daily from its name.
' GetFileMapping matches a path's directory against each entry's Path and its file name against
' each entry's SearchPattern, reusing compiled patterns from a cache.
Imports PSC.Framework.Collections

Imports System.IO
Imports System.Text.RegularExpressions


Namespace Entity
    Public Class FileMappingCollection
        Inherits GenericCollection(Of FileMappingEntity)

#Region " \ Constructors "

        Sub New()
        End Sub

#End Region

#Region " \ Public Functions "

        ''' <summary>
        ''' Sets the file mapping.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetFileMapping(folder As String)
            Dim dirIo As New DirectoryInfo(folder)
            ' GetFiles with "*.*" lists only files directly inside the folder, not in subfolders.
            For Each fileIo As FileInfo In dirIo.GetFiles("*.*")
                Dim item As New FileMappingEntity()
                item.Path = fileIo.FullName
                Dim fileName As String = Path.GetFileName(item.Path)

                ' A name whose first letter is M or m, e.g. "May.csv", becomes Monthly; any other
                ' first letter becomes Daily.
                If String.Equals(fileName.Substring(0, 1), "M", StringComparison.InvariantCultureIgnoreCase) Then
                    item.ReportType = ReportType.Monthly
                Else
                    item.ReportType = ReportType.Daily
                End If
                Me.Add(item)
            Next
        End Sub

        ''' <summary>
        ''' Gets the file mapping.
        ''' </summary>
        ''' <param name="path">The path.</param>
        ''' <returns>FileMappingEntity</returns>
        ''' <remarks></remarks>
        Public Function GetFileMapping(path As String) As FileMappingEntity
            ' A Static local in an instance method lives as long as this collection and persists
            ' across calls; it is keyed by pattern text, so each distinct pattern is compiled
            ' once.
            Static regularExpressionCache As New Dictionary(Of String, Regex)

            ' Removes one trailing separator so the last segment is treated as the file name, e.g.
            ' "C:\a\b\" becomes "C:\a\b", whose directory is "C:\a".
            If path.EndsWith(IO.Path.DirectorySeparatorChar) Then
                path = path.Substring(0, path.Length - 1)
            End If

            Dim mapping As FileMappingEntity = Nothing
            For Each item As FileMappingEntity In Me
                ' An entry's Path must be a case-insensitive suffix of the directory, e.g. Path
                ' "reports" fits the directory "C:\data\reports".
                If Not IO.Path.GetDirectoryName(path).EndsWith(item.Path, StringComparison.InvariantCultureIgnoreCase) Then
                    Continue For
                End If
                ' A pattern of exactly "*" accepts any file in a matching directory without
                ' running a regex; the first fitting entry in collection order wins.
                If String.Equals(item.SearchPattern, "*") Then
                    mapping = item
                    Exit For
                End If
                Dim re As Regex = Nothing
                ' An empty pattern compiles to a regex that matches every file name.
                If Not regularExpressionCache.TryGetValue(item.SearchPattern, re) Then
                    re = New Regex(item.SearchPattern, _
                                        RegexOptions.IgnoreCase Or _
                                        RegexOptions.Compiled)
                    regularExpressionCache.Add(item.SearchPattern, re)
                End If
                If re.IsMatch(IO.Path.GetFileName(path)) Then
                    mapping = item
                    Exit For
                End If
            Next
            ' Nothing when no entry fits both the directory and the pattern.
            Return mapping
        End Function

#End Region

    End Class
End Namespace
