' The stand-in controller's two servers, on 127.0.0.1 only: FTP on a folder (USER, PASS, TYPE, PASV,
' CWD, PWD, LIST, NLST, RETR, STOR, MKD, DELE, QUIT; passive mode; Shift_JIS names; files sent as
' they are) and a Telnet login with a command prompt "$ " (echo, ls, date, exit; EUC-JP text; no
' options negotiated). A port of 0 takes a free one; FtpPort and TelnetPort tell which.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Controller
    Implements IDisposable

    Private ReadOnly _root As String
    Private ReadOnly _user As String
    Private ReadOnly _password As String
    Private ReadOnly _ftp As TcpListener
    Private ReadOnly _telnet As TcpListener
    Private ReadOnly _clients As New List(Of TcpClient)

    Public Sub New(ByVal root As String, ByVal ftpPort As Integer, ByVal telnetPort As Integer, ByVal user As String, ByVal password As String)
        _root = root
        _user = user
        _password = password
        Directory.CreateDirectory(root)
        _ftp = New TcpListener(IPAddress.Loopback, ftpPort)
        _telnet = New TcpListener(IPAddress.Loopback, telnetPort)
        _ftp.Start()
        _telnet.Start()
        Listen(_ftp, AddressOf ServeFtp)
        Listen(_telnet, AddressOf ServeTelnet)
    End Sub

    Public ReadOnly Property FtpPort As Integer
        Get
            Return CType(_ftp.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public ReadOnly Property TelnetPort As Integer
        Get
            Return CType(_telnet.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _ftp.Stop()
        _telnet.Stop()
        SyncLock _clients
            For Each client As TcpClient In _clients
                client.Close()
            Next
        End SyncLock
    End Sub

    Private Sub Listen(ByVal listener As TcpListener, ByVal serve As Action(Of TcpClient))
        Dim accept As New Thread(
            Sub()
                Try
                    Do
                        Start(listener.AcceptTcpClient(), serve)
                    Loop
                Catch ex As SocketException
                    ' Dispose stopped the listener.
                Catch ex As ObjectDisposedException
                End Try
            End Sub) With {.IsBackground = True}
        accept.Start()
    End Sub

    Private Sub Start(ByVal client As TcpClient, ByVal serve As Action(Of TcpClient))
        SyncLock _clients
            _clients.Add(client)
        End SyncLock
        Dim session As New Thread(
            Sub()
                Try
                    serve(client)
                Catch ex As Exception
                    ' A dropped connection ends its own session only.
                Finally
                    client.Close()
                End Try
            End Sub) With {.IsBackground = True}
        session.Start()
    End Sub

    ''' <summary>A path of the served folder, from the current one and a relative or absolute argument; it never leaves the folder.</summary>
    Private Shared Function Resolve(ByVal current As String, ByVal argument As String) As String
        Dim parts As New List(Of String)
        If Not argument.StartsWith("/") Then parts.AddRange(current.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries))
        For Each part As String In argument.Split(New Char() {"/"c, "\"c}, StringSplitOptions.RemoveEmptyEntries)
            If part = ".." Then
                If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
            ElseIf part <> "." Then
                parts.Add(part)
            End If
        Next
        Return "/" & String.Join("/", parts)
    End Function

    Private Function Local(ByVal path As String) As String
        Return IO.Path.Combine(_root, path.TrimStart("/"c).Replace("/"c, IO.Path.DirectorySeparatorChar))
    End Function

    Private Shared Sub Write(ByVal stream As Stream, ByVal encoding As Encoding, ByVal text As String)
        Dim bytes() As Byte = encoding.GetBytes(text)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>A line of text; Nothing when the client has gone. Telnet lines end at CR or LF, empty ones are skipped, and IAC sequences are dropped.</summary>
    Private Shared Function ReadLine(ByVal stream As Stream, ByVal encoding As Encoding, ByVal telnet As Boolean) As String
        Dim bytes As New MemoryStream()
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Return Nothing
            ' Only the three-byte WILL, WONT, DO and DONT commands are skipped whole here. Under
            ' the Telnet protocol, an IAC IAC pair stands for one data byte 255, but this code
            ' drops it. The bytes of a subnegotiation after IAC SB are not skipped, so they reach
            ' the line as text.
            If telnet AndAlso b = 255 Then
                b = stream.ReadByte()
                If b >= 251 AndAlso b <= 254 Then stream.ReadByte()
            ElseIf b = 10 OrElse (telnet AndAlso b = 13) Then
                If bytes.Length > 0 OrElse Not telnet Then Exit Do
            ElseIf b <> 13 AndAlso b <> 0 Then
                bytes.WriteByte(CByte(b))
            End If
        Loop
        Return encoding.GetString(bytes.ToArray())
    End Function

#Region " FTP "

    Private Sub ServeFtp(ByVal client As TcpClient)
        Dim encoding As Encoding = Encoding.GetEncoding("shift_jis")
        Dim stream As NetworkStream = client.GetStream()
        Dim reply As Action(Of String) = Sub(text) Write(stream, encoding, text & vbCrLf)
        Dim current As String = "/"
        Dim user As String = Nothing
        Dim loggedIn As Boolean = False
        Dim passive As TcpListener = Nothing
        reply("220 Controller stand-in ready.")
        Try
            Do
                Dim line As String = ReadLine(stream, encoding, False)
                If line Is Nothing Then Exit Do
                Dim space As Integer = line.IndexOf(" "c)
                Dim verb As String = If(space < 0, line, line.Substring(0, space)).ToUpperInvariant()
                Dim argument As String = If(space < 0, String.Empty, line.Substring(space + 1))
                Dim path As String = Resolve(current, argument)
                If Not loggedIn AndAlso verb <> "USER" AndAlso verb <> "PASS" AndAlso verb <> "QUIT" Then
                    reply("530 Not logged in.")
                    Continue Do
                End If
                Select Case verb
                    Case "USER"
                        user = argument
                        reply("331 Password required for " & argument & ".")
                    Case "PASS"
                        loggedIn = user = _user AndAlso argument = _password
                        reply(If(loggedIn, "230 Logged in.", "530 Login incorrect."))
                    Case "TYPE"
                        reply("200 Type set to " & argument & ".")
                    Case "PASV"
                        If passive IsNot Nothing Then passive.Stop()
                        passive = New TcpListener(IPAddress.Loopback, 0)
                        passive.Start()
                        Dim port As Integer = CType(passive.LocalEndpoint, IPEndPoint).Port
                        reply(String.Format("227 Entering Passive Mode (127,0,0,1,{0},{1}).", port \ 256, port Mod 256))
                    Case "CWD"
                        If Directory.Exists(Local(path)) Then
                            current = path
                            reply("250 Folder is now " & path & ".")
                        Else
                            reply("550 " & argument & ": No such folder.")
                        End If
                    Case "PWD"
                        reply("257 """ & current & """ is the current folder.")
                    Case "LIST", "NLST"
                        If Directory.Exists(Local(path)) Then
                            Dim lines As New StringBuilder()
                            For Each entry As FileSystemInfo In New DirectoryInfo(Local(path)).GetFileSystemInfos().OrderBy(Function(e) e.Name, StringComparer.Ordinal)
                                Dim file As FileInfo = TryCast(entry, FileInfo)
                                If verb = "NLST" Then
                                    lines.Append(entry.Name)
                                Else
                                    lines.AppendFormat(CultureInfo.InvariantCulture, "{0} 1 ctl ctl {1,10} {2:MMM dd HH:mm} {3}", If(file Is Nothing, "drwxr-xr-x", "-rw-r--r--"), If(file Is Nothing, 0, file.Length), entry.LastWriteTime, entry.Name)
                                End If
                                lines.Append(vbCrLf)
                            Next
                            SendData(passive, reply, encoding.GetBytes(lines.ToString()))
                        Else
                            reply("550 " & argument & ": No such folder.")
                        End If
                    Case "RETR"
                        If IO.File.Exists(Local(path)) Then
                            SendData(passive, reply, IO.File.ReadAllBytes(Local(path)))
                        Else
                            reply("550 " & argument & ": No such file.")
                        End If
                    Case "STOR"
                        If Directory.Exists(IO.Path.GetDirectoryName(Local(path))) AndAlso Not Directory.Exists(Local(path)) Then
                            Dim data As Byte() = ReceiveData(passive, reply)
                            If data IsNot Nothing Then
                                IO.File.WriteAllBytes(Local(path), data)
                                reply("226 Stored " & path & ".")
                            End If
                        Else
                            reply("550 " & argument & ": Cannot store here.")
                        End If
                    Case "MKD"
                        If Directory.Exists(Local(path)) OrElse IO.File.Exists(Local(path)) Then
                            reply("550 " & argument & ": Already exists.")
                        ElseIf Not Directory.Exists(IO.Path.GetDirectoryName(Local(path))) Then
                            reply("550 " & argument & ": No such parent folder.")
                        Else
                            Directory.CreateDirectory(Local(path))
                            reply("257 """ & path & """ created.")
                        End If
                    Case "DELE"
                        If IO.File.Exists(Local(path)) Then
                            IO.File.Delete(Local(path))
                            reply("250 Deleted " & path & ".")
                        Else
                            reply("550 " & argument & ": No such file.")
                        End If
                    Case "QUIT"
                        reply("221 Goodbye.")
                        Exit Do
                    Case Else
                        reply("502 " & verb & " is not implemented.")
                End Select
                ' The passive listener serves only the command right after PASV. Any other command
                ' in between closes it. So PASV, then TYPE, then RETR gets "425 Send PASV first."
                ' here, while FTP itself lets a PASV listener wait for the next transfer command.
                If passive IsNot Nothing AndAlso verb <> "PASV" Then
                    passive.Stop()
                    passive = Nothing
                End If
            Loop
        Finally
            If passive IsNot Nothing Then passive.Stop()
        End Try
    End Sub

    Private Shared Function AcceptData(ByVal passive As TcpListener, ByVal reply As Action(Of String)) As TcpClient
        If passive Is Nothing Then
            reply("425 Send PASV first.")
            Return Nothing
        End If
        reply("150 Opening the data connection.")
        If Not passive.Server.Poll(10000000, SelectMode.SelectRead) Then
            reply("425 No data connection came.")
            Return Nothing
        End If
        Return passive.AcceptTcpClient()
    End Function

    Private Shared Sub SendData(ByVal passive As TcpListener, ByVal reply As Action(Of String), ByVal data() As Byte)
        Using client As TcpClient = AcceptData(passive, reply)
            If client Is Nothing Then Return
            client.GetStream().Write(data, 0, data.Length)
        End Using
        reply("226 Transfer complete.")
    End Sub

    Private Shared Function ReceiveData(ByVal passive As TcpListener, ByVal reply As Action(Of String)) As Byte()
        Using client As TcpClient = AcceptData(passive, reply), received As New MemoryStream()
            If client Is Nothing Then Return Nothing
            client.GetStream().CopyTo(received)
            Return received.ToArray()
        End Using
    End Function

#End Region

#Region " Telnet "

    Private Sub ServeTelnet(ByVal client As TcpClient)
        Dim encoding As Encoding = Encoding.GetEncoding("euc-jp")
        Dim stream As NetworkStream = client.GetStream()
        Write(stream, encoding, "Controller stand-in" & vbCrLf)
        For attempt As Integer = 1 To 3
            Write(stream, encoding, "login: ")
            Dim user As String = ReadLine(stream, encoding, True)
            Write(stream, encoding, "Password: ")
            Dim password As String = ReadLine(stream, encoding, True)
            If password Is Nothing Then Return
            If user = _user AndAlso password = _password Then
                Write(stream, encoding, vbCrLf & "Welcome, " & user & "." & vbCrLf & "$ ")
                Exit For
            End If
            Write(stream, encoding, vbCrLf & "Login incorrect" & vbCrLf)
            If attempt = 3 Then Return
        Next
        Do
            Dim line As String = ReadLine(stream, encoding, True)
            If line Is Nothing Then Return
            Dim words() As String = line.Trim().Split(New Char() {" "c}, 2, StringSplitOptions.RemoveEmptyEntries)
            Dim output As String = String.Empty
            Select Case If(words.Length = 0, String.Empty, words(0))
                Case ""
                Case "echo"
                    output = If(words.Length > 1, words(1), String.Empty)
                Case "ls"
                    Dim folder As String = Local(Resolve("/", If(words.Length > 1, words(1), "/")))
                    If Directory.Exists(folder) Then
                        output = String.Join(vbCrLf, New DirectoryInfo(folder).GetFileSystemInfos().Select(Function(e) e.Name).OrderBy(Function(n) n, StringComparer.Ordinal))
                    Else
                        output = "ls: " & words(1) & ": No such folder"
                    End If
                Case "date"
                    output = Now.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
                Case "exit", "logout"
                    Write(stream, encoding, "bye" & vbCrLf)
                    Return
                Case Else
                    output = words(0) & ": command not found"
            End Select
            Write(stream, encoding, If(output.Length = 0, String.Empty, output & vbCrLf) & "$ ")
        Loop
    End Sub

#End Region

End Class
