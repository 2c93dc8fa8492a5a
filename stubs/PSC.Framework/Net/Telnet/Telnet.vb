' Stand-in for PSC.Framework.Net.Telnet (the maker's framework, not to be had): the Telnet client
' and its text stream, over a plain socket. Charset decodes and encodes the text; every option the
' host offers or asks for is refused, so the session stays a plain line-by-line one. Port is this
' stand-in's own: the host's port, 23 unless a caller sets another.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Namespace Net.Telnet

    Public Class TelnetStream

        Private ReadOnly _telnet As Telnet

        Friend Sub New(ByVal telnet As Telnet)
            _telnet = telnet
        End Sub

        ''' <summary>The text that has arrived since the last read; waits up to ReceiveTimeout for some.</summary>
        Public Function Read() As String
            Return _telnet.Take()
        End Function

    End Class

    Public Class Telnet

        Private Const IAC As Byte = 255

        ''' <summary>The port of the Telnet hosts this process talks to.</summary>
        Public Shared Property Port As Integer = 23

        ''' <summary>Milliseconds to wait for the connection.</summary>
        Public Property ConnectTimeout As Integer
        ''' <summary>Milliseconds to wait for text from the host.</summary>
        Public Property ReceiveTimeout As Integer
        Public Property Charset As String
        Public ReadOnly Property Stream As TelnetStream

        Private _client As TcpClient
        Private _socket As NetworkStream
        Private _decoder As Decoder
        Private ReadOnly _text As New StringBuilder()

        Public Sub New()
            Stream = New TelnetStream(Me)
        End Sub

        Public ReadOnly Property Connected() As Boolean
            Get
                Return _client IsNot Nothing AndAlso _client.Connected
            End Get
        End Property

        Public Sub Close()
            If _client IsNot Nothing Then _client.Close()
            _client = Nothing
        End Sub

        ''' <summary>Connects and logs in: answers "login:" with username and "assword:" with password (each skipped when empty), then waits for the command prompt.</summary>
        Public Sub Login(ByVal host As String, ByVal username As String, ByVal password As String, ByVal prompt As String)
            Login(host, username, password, prompt, Nothing, Nothing)
        End Sub

        ''' <summary>As Login, and answers one more question, extraPrompt, with extraAnswer before the command prompt.</summary>
        Public Sub Login(ByVal host As String, ByVal username As String, ByVal password As String, ByVal prompt As String, ByVal extraPrompt As String, ByVal extraAnswer As String)
            Close()
            _client = New TcpClient()
            Dim result As IAsyncResult = _client.BeginConnect(host, Port, Nothing, Nothing)
            If Not result.AsyncWaitHandle.WaitOne(If(ConnectTimeout > 0, ConnectTimeout, System.Threading.Timeout.Infinite)) Then
                Close()
                Throw New TimeoutException(String.Format("No answer from {0}:{1}.", host, Port))
            End If
            _client.EndConnect(result)
            _socket = _client.GetStream()
            _decoder = GetEncoding().GetDecoder()
            _text.Clear()
            Try
                If Not String.IsNullOrEmpty(username) Then Answer("login:", username)
                If Not String.IsNullOrEmpty(password) Then Answer("assword:", password)
                If Not String.IsNullOrEmpty(extraPrompt) Then Answer(extraPrompt, extraAnswer)
                Dim text As String = WaitFor(prompt, "login:")
                If Not text.EndsWith(prompt) Then Throw New IOException(String.Format("Telnet login to {0} failed: {1}", host, text.Trim()))
            Catch
                Close()
                Throw
            End Try
        End Sub

        Private Sub Answer(ByVal question As String, ByVal answer As String)
            Dim text As String = WaitFor(question, "incorrect")
            If Not text.EndsWith(question) Then Throw New IOException("Telnet login failed: " & text.Trim())
            Send(answer & vbCrLf)
        End Sub

        Public Sub Send(ByVal text As String)
            Dim bytes() As Byte = GetEncoding().GetBytes(text)
            _socket.Write(bytes, 0, bytes.Length)
        End Sub

        ''' <summary>Waits for text and returns all that came up to and including it.</summary>
        Public Function WaitFor(ByVal text As String) As String
            Return WaitFor(New String() {text})
        End Function

        Private Function WaitFor(ByVal ParamArray texts() As String) As String
            Do
                Dim all As String = _text.ToString()
                Dim found As Integer = -1
                Dim length As Integer = 0
                For Each t As String In texts
                    Dim i As Integer = all.IndexOf(t, StringComparison.Ordinal)
                    If i >= 0 AndAlso (found < 0 OrElse i < found) Then
                        found = i
                        length = t.Length
                    End If
                Next
                If found >= 0 Then
                    _text.Remove(0, found + length)
                    Return all.Substring(0, found + length)
                End If
                Receive()
            Loop
        End Function

        ''' <summary>Returns the text received and not yet read, waiting for some when there is none.</summary>
        Friend Function Take() As String
            If _text.Length = 0 Then Receive()
            Dim text As String = _text.ToString()
            _text.Clear()
            Return text
        End Function

        ''' <summary>Reads what the host sent once, answering its option requests, and adds the text.</summary>
        Private Sub Receive()
            _client.ReceiveTimeout = ReceiveTimeout
            Dim buffer(4095) As Byte
            Dim count As Integer = _socket.Read(buffer, 0, buffer.Length)
            If count = 0 Then Throw New IOException("The Telnet host closed the connection.")
            Dim data As New MemoryStream()
            Dim i As Integer = 0
            Do While i < count
                If buffer(i) <> IAC OrElse i + 1 >= count Then
                    data.WriteByte(buffer(i))
                    i += 1
                ElseIf buffer(i + 1) = IAC Then
                    data.WriteByte(IAC)
                    i += 2
                ElseIf buffer(i + 1) >= 251 AndAlso buffer(i + 1) <= 254 AndAlso i + 2 < count Then
                    ' WILL/WONT/DO/DONT: a WILL is answered DONT, a DO is answered WONT.
                    If buffer(i + 1) = 251 OrElse buffer(i + 1) = 253 Then
                        _socket.Write(New Byte() {IAC, CByte(If(buffer(i + 1) = 251, 254, 252)), buffer(i + 2)}, 0, 3)
                    End If
                    i += 3
                ElseIf buffer(i + 1) = 250 Then
                    ' A subnegotiation runs to IAC SE.
                    i += 2
                    Do While i + 1 < count AndAlso Not (buffer(i) = IAC AndAlso buffer(i + 1) = 240)
                        i += 1
                    Loop
                    i += 2
                Else
                    i += 2
                End If
            Loop
            Dim bytes() As Byte = data.ToArray()
            Dim chars(_decoder.GetCharCount(bytes, 0, bytes.Length)) As Char
            _text.Append(chars, 0, _decoder.GetChars(bytes, 0, bytes.Length, chars, 0))
        End Sub

        Private Function GetEncoding() As Encoding
            Return If(String.IsNullOrEmpty(Charset), Encoding.ASCII, Encoding.GetEncoding(Charset))
        End Function

    End Class

End Namespace
