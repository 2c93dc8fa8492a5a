' Stand-in for PSC.Framework.Net.Ftp (the maker's framework, not to be had): the FTP client and
' the results its callers read. The members that talk to a server are not written yet: they throw
' NotImplementedException until the controller-commands work gives them their transfers.
Imports System.IO

Namespace Net.Ftp

    Public Enum FileType
        ASCII
    End Enum

    Public Enum FtpCommand
        Mkd
    End Enum

    ''' <summary>A file moved by the client: its name on the server and its content here.</summary>
    Public Class FtpFile
        Public Property RemoteFileName As String
        Public Property LocalStream As Stream
    End Class

    ''' <summary>A reply of the server: its three-digit code.</summary>
    Public Class Response
        Public Property Code As Integer
    End Class

    ''' <summary>A command sent to the server and the reply it got.</summary>
    Public Class Invoke
        Public Property Response As Response
    End Class

    ''' <summary>The entries of a server folder, handed on to the script's invoker.</summary>
    Public Class Listing
    End Class

    Public Class FtpClient

        ''' <summary>Milliseconds to wait for the server.</summary>
        Public Property Timeout As Integer
        Public Property Server As String
        Public Property Username As String
        Public Property Password As String
        Public Property FileType As FileType
        Public Property Charset As String

        Public ReadOnly Property Connected() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Sub Close()
        End Sub

        Public Sub SetDirectory(ByVal path As String)
            Throw New NotImplementedException()
        End Sub

        Public Function [Get](ByVal remotePath As String, ByVal filter As String, ByVal localDirectory As String, ByVal overwrite As Boolean, ByVal recursive As Boolean) As FtpFile()
            Throw New NotImplementedException()
        End Function

        Public Function [Get](ByVal remotePath As String, ByVal filter As String, ByVal recursive As Boolean) As FtpFile()
            Throw New NotImplementedException()
        End Function

        Public Function [Get](ByVal remoteFile As String, ByVal localFile As String) As FtpFile
            Throw New NotImplementedException()
        End Function

        Public Function Put(ByVal localFile As String, ByVal remoteFile As String) As FtpFile
            Throw New NotImplementedException()
        End Function

        Public Function Invoke(ByVal command As FtpCommand, ByVal argument As String, ByVal throwOnError As Boolean) As Invoke
            Throw New NotImplementedException()
        End Function

        Public Function Delete(ByVal remotePath As String, ByVal filter As String, ByVal recursive As Boolean, ByVal throwOnError As Boolean) As FtpFile()
            Throw New NotImplementedException()
        End Function

        Public Function List(ByVal remotePath As String, ByVal detailed As Boolean) As Listing
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
