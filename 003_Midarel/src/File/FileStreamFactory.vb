' Picks an AbstractFileStream subclass from a file's extension and stamps the requested report
' type on it. The path overloads fill in defaults (Open, Read, shared reads, an 8-byte buffer, no
' options) and all lead to the seven-argument overload. That overload opens a FileStream and
' passes it to the stream-based overload. There the extension is matched, in any letter case,
' against six fixed extensions; any other extension gives Nothing.
Imports System.IO
Imports Midarel.Common
Imports PSC.Framework.Common

Namespace File
    Public Class FileStreamFactory

        Public Function CreateFileStream(ByVal reportType As ReportType, ByVal path As String) As AbstractFileStream
            ' Defaults used by the shorter overloads: FileMode.Open, read access, FileShare.Read,
            ' an 8-byte buffer and no FileOptions.
            Return CreateFileStream(reportType, path, FileMode.Open, FileAccess.Read, FileShare.Read, 8, FileOptions.None)
        End Function

        Public Function CreateFileStream(ByVal reportType As ReportType, ByVal path As String, ByVal mode As FileMode) As AbstractFileStream
            Return CreateFileStream(reportType, path, mode, FileAccess.Read, FileShare.Read, 8, FileOptions.None)
        End Function

        Public Function CreateFileStream(ByVal reportType As ReportType, ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess) As AbstractFileStream
            Return CreateFileStream(reportType, path, mode, access, FileShare.Read, 8, FileOptions.None)
        End Function

        Public Function CreateFileStream(ByVal reportType As ReportType, ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare) As AbstractFileStream
            Return CreateFileStream(reportType, path, mode, access, share, 8, FileOptions.None)
        End Function

        Public Function CreateFileStream(ByVal reportType As ReportType, ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare, ByVal bufferSize As Integer) As AbstractFileStream
            Return CreateFileStream(reportType, path, mode, access, share, bufferSize, FileOptions.None)
        End Function

        Public Function CreateFileStream(ByVal reportType As ReportType, ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare, ByVal bufferSize As Integer, ByVal options As FileOptions) As AbstractFileStream
            ' The file is opened before its extension is examined, so open errors such as a
            ' missing file surface first. With no reader for the extension, the file is closed.
            Dim stream As New FileStream(path, mode, access, share, bufferSize, options)
            Dim result As AbstractFileStream = CreateFileStream(reportType, path, stream)
            If result Is Nothing Then stream.Close()
            Return result
        End Function

        ''' <summary>
        ''' When stream is Nothing and the file exists, the whole file is read into memory. When the
        ''' file is missing, Nothing is returned.
        ''' </summary>
        Public Function CreateFileStream(ByVal reportType As ReportType, ByVal path As String, ByVal stream As Stream) As AbstractFileStream
            Dim result As AbstractFileStream = Nothing

            If stream Is Nothing AndAlso System.IO.File.Exists(path) Then
                stream = New MemoryStream(System.IO.File.ReadAllBytes(path))
            End If
            If stream Is Nothing Then Return Nothing

            ' GetExtension keeps the leading dot and lowering makes ".RP_" match ".rp_"; a path
            ' with no extension matches no case. When the stream came from the caller, this
            ' overload does not close it on a Nothing result.
            Select Case System.IO.Path.GetExtension(path).ToLower
                Case ".rp_" : result = New OperationFileStream(stream)
                Case ".wh_" : result = New PowerMeterFileStream(stream)
                Case ".he_" : result = New OutdoorHeaterFileStream(stream)
                Case ".hs_" : result = New PastRecordFileStream(stream)
                Case ".pu_" : result = New LastPulseFileStream(stream)
                Case ".de_" : result = New MeaterReaderFileStream(stream)
            End Select

            ' The report type is set after construction, so the reader constructors cannot depend
            ' on it.
            If result IsNot Nothing Then result.ReportType = reportType

            Return result
        End Function

    End Class

End Namespace
