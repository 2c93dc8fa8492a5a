' Stand-in for PSC.Framework.Net.Ftp (the maker's framework, not to be had): the FTP client and
' the results its callers read, over plain sockets in passive mode. The client logs in at its first
' command after Server, Username and Password are set; Charset encodes the commands, replies and
' listings; files move as they are (FileType ASCII sends TYPE A). Listings are read in the Unix
' "ls -l" form. Port is this stand-in's own: the server's port, 21 unless a caller sets another.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Net.Ftp

    Public Enum FileType
        ASCII
    End Enum

    Public Enum FtpCommand
        Mkd
    End Enum

    ''' <summary>A file moved by the client: its path on the server and, when fetched into memory, its content.</summary>
    Public Class FtpFile
        Public Property RemoteFileName As String
        Public Property LocalStream As Stream
    End Class

    ''' <summary>A reply of the server: its three-digit code and its text.</summary>
    Public Class Response
        Public Property Code As Integer
        Public Property Text As String
    End Class

    ''' <summary>A command sent to the server and the reply it got.</summary>
    Public Class Invoke
        Public Property Response As Response
    End Class

    ''' <summary>The lines of a server folder's listing, handed on to the script's invoker.</summary>
    Public Class Listing
        Inherits List(Of String)
    End Class

    Public Class FtpClient

        ''' <summary>The port of the FTP servers this process talks to.</summary>
        Public Shared Property Port As Integer = 21

        ''' <summary>Milliseconds to wait for the server.</summary>
        Public Property Timeout As Integer
        Public Property Server As String
        Public Property Username As String
        Public Property Password As String
        Public Property FileType As FileType
        Public Property Charset As String

        Private _client As TcpClient
        Private _stream As NetworkStream

        Public ReadOnly Property Connected() As Boolean
            Get
                Return _client IsNot Nothing AndAlso _client.Connected
            End Get
        End Property

        Public Sub Close()
            If _client Is Nothing Then Return
            Try
                Command("QUIT")
            Finally
                _client.Close()
                _client = Nothing
            End Try
        End Sub

        Public Sub SetDirectory(ByVal path As String)
            Expect("CWD " & path, 250)
        End Sub

        ''' <summary>Fetches the files of a server folder whose names are Like filter (all when empty) into a local folder.</summary>
        Public Function [Get](ByVal remotePath As String, ByVal filter As String, ByVal localDirectory As String, ByVal overwrite As Boolean, ByVal recursive As Boolean) As FtpFile()
            Dim files As New List(Of FtpFile)
            Directory.CreateDirectory(localDirectory)
            For Each entry As KeyValuePair(Of String, Boolean) In Entries(remotePath)
                Dim remote As String = Join(remotePath, entry.Key)
                Dim local As String = Path.Combine(localDirectory, entry.Key)
                If entry.Value Then
                    If recursive Then files.AddRange([Get](remote, filter, local, overwrite, recursive))
                ElseIf (String.IsNullOrEmpty(filter) OrElse entry.Key Like filter) AndAlso (overwrite OrElse Not IO.File.Exists(local)) Then
                    files.Add([Get](remote, local))
                End If
            Next
            Return files.ToArray()
        End Function

        ''' <summary>Fetches the files of a server folder whose names are Like filter (all when empty) into memory.</summary>
        Public Function [Get](ByVal remotePath As String, ByVal filter As String, ByVal recursive As Boolean) As FtpFile()
            Dim files As New List(Of FtpFile)
            For Each entry As KeyValuePair(Of String, Boolean) In Entries(remotePath)
                Dim remote As String = Join(remotePath, entry.Key)
                If entry.Value Then
                    If recursive Then files.AddRange([Get](remote, filter, recursive))
                ElseIf String.IsNullOrEmpty(filter) OrElse entry.Key Like filter Then
                    files.Add(New FtpFile With {.RemoteFileName = remote, .LocalStream = New MemoryStream(Transfer("RETR " & remote, Nothing))})
                End If
            Next
            Return files.ToArray()
        End Function

        ''' <summary>Fetches one file; the local file is written only when the transfer succeeded.</summary>
        Public Function [Get](ByVal remoteFile As String, ByVal localFile As String) As FtpFile
            IO.File.WriteAllBytes(localFile, Transfer("RETR " & remoteFile, Nothing))
            Return New FtpFile With {.RemoteFileName = remoteFile}
        End Function

        Public Function Put(ByVal localFile As String, ByVal remoteFile As String) As FtpFile
            Using s As New FileStream(localFile, FileMode.Open, FileAccess.Read)
                Transfer("STOR " & remoteFile, s)
            End Using
            Return New FtpFile With {.RemoteFileName = remoteFile}
        End Function

        Public Function Invoke(ByVal command As FtpCommand, ByVal argument As String, ByVal throwOnError As Boolean) As Invoke
            Dim reply As Response = Me.Command(command.ToString().ToUpperInvariant() & " " & argument)
            If throwOnError AndAlso reply.Code >= 400 Then Throw New IOException(reply.Text)
            Return New Invoke With {.Response = reply}
        End Function

        ''' <summary>
        ''' Deletes a file, or the files of a folder whose names are Like filter (all when empty), in
        ''' its subfolders too when recursive; returns the files deleted.
        ''' </summary>
        Public Function Delete(ByVal remotePath As String, ByVal filter As String, ByVal recursive As Boolean, ByVal throwOnError As Boolean) As FtpFile()
            Dim files As New List(Of FtpFile)
            Dim reply As Response = If(String.IsNullOrEmpty(filter), Command("DELE " & remotePath), Nothing)
            If reply IsNot Nothing AndAlso reply.Code = 250 Then
                files.Add(New FtpFile With {.RemoteFileName = remotePath})
                Return files.ToArray()
            End If
            Dim entries As List(Of KeyValuePair(Of String, Boolean))
            Try
                entries = Me.Entries(remotePath)
            Catch ex As IOException
                If throwOnError Then Throw New IOException(If(reply Is Nothing, ex.Message, reply.Text))
                Return files.ToArray()
            End Try
            For Each entry As KeyValuePair(Of String, Boolean) In entries
                Dim remote As String = Join(remotePath, entry.Key)
                If entry.Value Then
                    If recursive Then files.AddRange(Delete(remote, filter, recursive, throwOnError))
                ElseIf String.IsNullOrEmpty(filter) OrElse entry.Key Like filter Then
                    reply = Command("DELE " & remote)
                    If reply.Code = 250 Then
                        files.Add(New FtpFile With {.RemoteFileName = remote})
                    ElseIf throwOnError Then
                        Throw New IOException(reply.Text)
                    End If
                End If
            Next
            Return files.ToArray()
        End Function

        ''' <summary>The listing of a server folder: "ls -l" lines when detailed, else the names.</summary>
        Public Function List(ByVal remotePath As String, ByVal detailed As Boolean) As Listing
            Dim text As String = GetEncoding().GetString(Transfer(If(detailed, "LIST ", "NLST ") & remotePath, Nothing))
            Dim listing As New Listing
            listing.AddRange(text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
            Return listing
        End Function

        ''' <summary>The names in a server folder, each with True for a folder.</summary>
        Private Function Entries(ByVal remotePath As String) As List(Of KeyValuePair(Of String, Boolean))
            Dim result As New List(Of KeyValuePair(Of String, Boolean))
            For Each line As String In List(remotePath, True)
                Dim m As Match = Regex.Match(line, "^(\S)\S*\s+\d+\s+\S+\s+\S+\s+\d+\s+\S+\s+\S+\s+\S+\s(.+)$")
                If m.Success AndAlso m.Groups(2).Value <> "." AndAlso m.Groups(2).Value <> ".." Then
                    result.Add(New KeyValuePair(Of String, Boolean)(m.Groups(2).Value, m.Groups(1).Value = "d"))
                End If
            Next
            Return result
        End Function

        Private Shared Function Join(ByVal folder As String, ByVal name As String) As String
            If String.IsNullOrEmpty(folder) Then Return name
            Return folder.TrimEnd("/"c) & "/" & name
        End Function

        Private Function GetEncoding() As Encoding
            Return If(String.IsNullOrEmpty(Charset), Encoding.ASCII, Encoding.GetEncoding(Charset))
        End Function

        Private Function WaitTime() As Integer
            Return If(Timeout > 0, Timeout, System.Threading.Timeout.Infinite)
        End Function

        Private Function Open(ByVal host As String, ByVal port As Integer) As TcpClient
            Dim client As New TcpClient()
            Dim result As IAsyncResult = client.BeginConnect(host, port, Nothing, Nothing)
            If Not result.AsyncWaitHandle.WaitOne(WaitTime()) Then
                client.Close()
                Throw New TimeoutException(String.Format("No answer from {0}:{1}.", host, port))
            End If
            client.EndConnect(result)
            client.ReceiveTimeout = Timeout
            client.SendTimeout = Timeout
            Return client
        End Function

        ''' <summary>Connects and logs in unless connected already.</summary>
        Private Sub Connect()
            If Connected Then Return
            _client = Open(Server, Port)
            _stream = _client.GetStream()
            Try
                Dim reply As Response = ReadReply()
                If reply.Code <> 220 Then Throw New IOException(reply.Text)
                reply = Command("USER " & Username)
                If reply.Code = 331 Then reply = Command("PASS " & Password)
                If reply.Code <> 230 Then Throw New IOException(reply.Text)
                Expect("TYPE A", 200)
            Catch
                _client.Close()
                _client = Nothing
                Throw
            End Try
        End Sub

        ''' <summary>Sends a command and reads the reply.</summary>
        Private Function Command(ByVal text As String) As Response
            If Not text.StartsWith("USER ") AndAlso Not text.StartsWith("PASS ") AndAlso text <> "QUIT" Then Connect()
            _client.ReceiveTimeout = Timeout
            Dim bytes() As Byte = GetEncoding().GetBytes(text & vbCrLf)
            _stream.Write(bytes, 0, bytes.Length)
            Return ReadReply()
        End Function

        Private Function Expect(ByVal text As String, ByVal ParamArray codes() As Integer) As Response
            Dim reply As Response = If(text Is Nothing, ReadReply(), Command(text))
            If Array.IndexOf(codes, reply.Code) < 0 Then Throw New IOException(reply.Text)
            Return reply
        End Function

        ''' <summary>Reads a reply, of one line or of several ("123-" ... "123 ").</summary>
        Private Function ReadReply() As Response
            Dim text As New StringBuilder()
            Dim line As String = ReadLine()
            text.Append(line)
            If line.Length > 3 AndAlso line(3) = "-"c Then
                Do
                    line = ReadLine()
                    text.Append(vbLf).Append(line)
                Loop Until line.Length > 3 AndAlso line.StartsWith(text.ToString(0, 3)) AndAlso line(3) = " "c
            End If
            Dim code As Integer
            If line.Length < 3 OrElse Not Integer.TryParse(line.Substring(0, 3), code) Then Throw New IOException("Not an FTP reply: " & line)
            Return New Response With {.Code = code, .Text = text.ToString()}
        End Function

        Private Function ReadLine() As String
            Dim bytes As New MemoryStream()
            Do
                Dim b As Integer = _stream.ReadByte()
                If b < 0 Then Throw New IOException("The FTP server closed the connection.")
                If b = 10 Then Exit Do
                If b <> 13 Then bytes.WriteByte(CByte(b))
            Loop
            Return GetEncoding().GetString(bytes.ToArray())
        End Function

        ''' <summary>Runs a command over a passive data connection: sends upload, or returns what came back.</summary>
        Private Function Transfer(ByVal text As String, ByVal upload As Stream) As Byte()
            Dim reply As Response = Expect("PASV", 227)
            Dim n As GroupCollection = Regex.Match(reply.Text, "(\d+),(\d+),(\d+),(\d+),(\d+),(\d+)").Groups
            Dim received As New MemoryStream()
            Using data As TcpClient = Open(String.Format("{0}.{1}.{2}.{3}", n(1), n(2), n(3), n(4)), CInt(n(5).Value) * 256 + CInt(n(6).Value))
                Expect(text, 125, 150)
                Using s As NetworkStream = data.GetStream()
                    If upload Is Nothing Then s.CopyTo(received) Else upload.CopyTo(s)
                End Using
            End Using
            Expect(Nothing, 226, 250)
            Return received.ToArray()
        End Function

    End Class

End Namespace
