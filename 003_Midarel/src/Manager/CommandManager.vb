' Loads a command tree from one script file, either plain XML or encrypted XML, and runs one
' operation's actions from it against a server over ping, FTP, Telnet, a shared "common" step or a
' user process. Execute picks the device entry by the server's system type and retries each action
' as configured. It collects each action's results in a parameter list that starts with the
' server, and can pass that list to the invoker under the action's Identifier. Progress, process
' state and per-action outcomes go out through events, marshalled to SynchronizingObject when one
' is set. Load must run before Execute, and Messages must be assigned, because Execute reads both
' without checking them.
Option Explicit On
Option Strict On

Imports Midarel.Common.Util
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Serialization
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.Net

Imports System.Text
Imports PSC.Framework.Trace
Imports PSC.Framework.Net.Telnet
Imports PSC.Framework.Net.Sockets
Imports PSC.Framework.Net.Ftp
Imports PSC.Framework.Util
Imports PSC.Framework.Security.Cryptography
Imports System.IO

Namespace Manager
    ''' <summary>
    ''' Holds one loaded command tree, shared by every Execute call. The FTP and Telnet clients are
    ''' locals of Execute, so a connection opened in one call is closed in that same call and never
    ''' reused by the next.
    ''' </summary>
    Public Class CommandManager
        ''' <summary>
        ''' When this is set, every event goes through it. ProcessStateChanged, ProgressChanged and
        ''' StatusChanged are posted with BeginInvoke and do not wait. ActionExecution goes through
        ''' Invoke and blocks until its handlers finish.
        ''' </summary>
        Private _synchronizingObject As System.ComponentModel.ISynchronizeInvoke
        ''' <summary>コマンドデータのパスを取得します.</summary>
        Private _path As String = Path.Combine(AppUtils.GetAppPath(), AppUtils.GetAppSetting("Script"))
        ''' <summary>作業ディレクトリを取得又は設定します.</summary>
        Private _workDirectory As String
        ''' <summary>コマンドを取得又は設定します.</summary>
        Private _command As Entity.Command
        ''' <summary>スクリプトをインボークするオブジェクトを取得します.</summary>
        Private _invoker As Controller.AbstractInvoker
        ''' <summary>メッセージを取得又は設定します.</summary>
        Private _messages As Dictionary(Of String, String)
        ''' <summary>
        ''' ユーザー処理を取得又は設定します.
        ''' </summary>
        Private _process As AbstractProcessManager
        ''' <summary>
        ''' Receives the text that TraceWrite builds for each failure that ends Execute. The same
        ''' text also goes to Trace.WriteLine.
        ''' </summary>
        Private _trace As New LogWriter With {.Name = "debug"}

        ''' <summary>プロセスの実行状態が変化した場合に発生します.</summary>
        Public Event ProcessStateChanged As ProcessStateChangedEventHandler

        ''' <summary>プログレスが変化した場合に発生します.</summary>
        Public Event ProgressChanged As ProgressChangedEventHandler

        ''' <summary>スクリプトの実行状態が変化した場合に発生します.</summary>
        Public Event StatusChanged As StatusChangedEventHandler

        ''' <summary>アクションが実行された場合に発生します.</summary>
        Public Event ActionExecution As ActionExecutionEventHandler


        ''' <summary>
        ''' 時間が掛かる操作を行う同期オブジェクトを取得又は設定する.
        ''' </summary>
        Property SynchronizingObject() As System.ComponentModel.ISynchronizeInvoke
            Get
                Return _synchronizingObject
            End Get
            Set(ByVal value As System.ComponentModel.ISynchronizeInvoke)
                _synchronizingObject = value
            End Set
        End Property


        ''' <summary>
        ''' 作業ディレクトリを取得又は設定します.
        ''' </summary>
        Property WorkDirectory() As String
            Get
                Return _workDirectory
            End Get
            Set(ByVal value As String)
                ' Execute joins this folder and a file name with a backslash, so it should be
                ' given without a trailing separator. For example, "C:\work" and "a.txt" give
                ' "C:\work\a.txt".
                _workDirectory = value
            End Set
        End Property

        ''' <summary>
        ''' メッセージを取得又は設定します.
        ''' </summary>
        Property Messages() As Dictionary(Of String, String)
            Get
                Return _messages
            End Get
            Set(ByVal value As Dictionary(Of String, String))
                ' Keys are the Progress names of actions plus "Complete". Execute calls
                ' ContainsKey on this without a null check, so it must be assigned first.
                _messages = value
            End Set
        End Property

#Region " Constructors "

        ''' <summary>
        ''' 新しいインスタンスを生成する.
        ''' </summary>
        ''' <param name="invoker"></param>
        Public Sub New(ByVal invoker As Controller.AbstractInvoker)
            With Me
                ._invoker = invoker
                ' The invoker loads at once, so an error from its Load surfaces from this
                ' constructor. The command file itself is not read here; Load on this class has to
                ' be called separately.
                ._invoker.Load()
            End With
        End Sub

        ''' <summary>
        ''' 新しいインスタンスを生成する.
        ''' </summary>
        ''' <param name="invoker"></param>
        ''' <param name="process"></param>
        Public Sub New(ByVal invoker As Controller.AbstractInvoker, ByVal process As AbstractProcessManager)
            Me.New(invoker)
            ' Only this overload sets _process. UserProcess actions call it directly, so a script
            ' that contains such actions needs this constructor.
            Me._process = process
        End Sub
#End Region

        ''' <summary>
        ''' コマンドファイルをロードします.
        ''' </summary>
        Public Sub Load()
            ' The extension alone picks the format. A name ending in ".xml", in any letter case,
            ' is read as plain XML; any other name is decrypted first.
            If _path.EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim serializer As New XmlFileSerializer(Of Entity.Command)()
                _command = serializer.Deserialize(_path)
            Else
                Using s As New FileStream(_path, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Using ms As New MemoryStream()
                        ' The array is sized from the file length. A 1,024-byte file gives bounds
                        ' 0 to 1023, and an empty file gives an empty array.
                        Dim bs(CInt(s.Length - 1)) As Byte
                        s.Read(bs, 0, bs.Length)
                        Dim rm As New RijndaelManager()
                        ' Decrypted bytes land in ms. Save encrypts with the same literal, so the
                        ' two calls must change together or saved files stop loading.
                        rm.Decrypt(ms, bs, "ENCRYPTION_KEY_PLACEHOLDER")
                        ' The bytes are copied into a fresh stream positioned at zero. This lets
                        ' deserialization start at the document's beginning, not at the end where
                        ' writing left ms.
                        Using xs As New MemoryStream(ms.ToArray)
                            Dim xserializer As New XmlFileSerializer(Of Entity.Command)()
                            _command = xserializer.Deserialize(xs)
                        End Using
                    End Using
                End Using
            End If
        End Sub

        ''' <summary>
        ''' コマンドファイルをセーブします.
        ''' </summary>
        Public Sub Save()
            Dim dir As String = Path.GetDirectoryName(_path)
            ' Creating missing folders first lets the FileStream in the encrypted branch, or the
            ' serializer in the XML branch, create the file.
            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If

            If _path.EndsWith(".xml", StringComparison.InvariantCultureIgnoreCase) Then
                Dim serializer As New XmlFileSerializer(Of Entity.Command)()
                serializer.Serialize(_path, _command)
            Else
                ' FileMode.Create replaces any existing file at the path.
                Using s As New FileStream(_path, FileMode.Create)
                    Using ms As New MemoryStream()
                        Dim xserializer As New XmlFileSerializer(Of Entity.Command)()
                        ' The whole XML text is built in memory so it can be encrypted in one call
                        ' straight into the file stream.
                        xserializer.Serialize(ms, _command)
                        Dim rm As New RijndaelManager()
                        rm.Encrypt(s, ms.ToArray, "ENCRYPTION_KEY_PLACEHOLDER")
                    End Using
                End Using
            End If
        End Sub

        ''' <summary>
        ''' パラメータに設定されたコマンドを実行します.
        ''' </summary>
        ''' <param name="operation"></param>
        ''' <param name="server"></param>
        ''' <remarks>
        ''' 単位処理とは、パラメータに設定された装置でコマンドを実行するコマンドです.
        ''' </remarks>
        Public Sub Execute(ByVal operation As Integer, ByVal server As Entity.ServerEntity)
            ' The clients are created before the loop so Finally always has objects to test. A
            ' "login" action replaces each one with a fresh instance.
            Dim pinger As New Ping() ' Pingクラス.
            ' MEMO 処理別に使い分けしたい場合、アニメーション機能など独自機能を使いたい場合を考慮.
            Dim ftpConnection As New FtpClient() ' FTPクラス.
            Dim telnetClient As New PSC.Framework.Net.Telnet.Telnet() ' Telnetクラス.

            Try
                ' A lookup or index failure here skips every action and is reported through the
                ' outer Catch as an Error state.
                Dim script As Entity.DeviceEntity = _command.DeviceCollection.GetEntity(server.SystemType) ' デバイス別パラメータ.
                Dim actions As ActionCollection = script.ScriptCollection(operation).ActionCollection ' 処理単位のアクション情報群.

                For i As Integer = 0 To actions.Count - 1
                    Dim current As ActionEntity = actions(i) ' アクションの個別情報.
                    ' A progress message is sent before an action only when its Progress key is in
                    ' Messages. The percentage counts the actions already done: with 4 actions, i
                    ' = 1 gives 25.
                    If Not String.IsNullOrEmpty(current.Progress) AndAlso _messages.ContainsKey(current.Progress) Then
                        OnProgressChange(CInt(CType(i, Double) / CType(actions.Count, Double) * 100), _messages(current.Progress))
                    End If

                    Dim retry As Integer = current.Retry ' リトライ数.
                    ' Attempts number retry + 1. Retry 0 makes one attempt, and 2 makes three. Any
                    ' negative value becomes 255, which gives 256 attempts.
                    If retry < 0 Then retry = Byte.MaxValue
                    Dim successful As Boolean = False ' 成功フラグ.
                    Dim parameters As New List(Of Object)
                    ' The server is always the first parameter. Each service appends its results
                    ' after it, and the list then goes to the user process and the invoker.
                    parameters.Add(server)

                    ' 監視対象装置との通信, タイムアウトの規定もテーブルに設定されているものを使用.
                    Select Case current.Service
                        Case Service.Ping
                            ' An empty Response defaults to "true". The step then succeeds when a
                            ' reply comes back with status Success.
                            If String.IsNullOrEmpty(current.Response) Then current.Response = "true"

                            Do ' リトライ処理.
                                Try
                                    '最初に制御してる装置と通信（システムエラーはここ）
                                    If pinger.Send(server.Address).Status = System.Net.NetworkInformation.IPStatus.Success Then
                                        ' With Response "false", a Success reply does not end the
                                        ' loop, so every retry runs.
                                        If current.Response.ToLower = "true" Then successful = True
                                    End If
                                    'ここで接続できないエラーを格納すれば状態遷移のメソッドインバークができる
                                Catch ex As Exception
                                    If Not current.IgnoreException Then
                                        OnActionExecution(server, current, ex)
                                    End If

                                    ' With Response "false", only an exception from Send counts as
                                    ' success. A reply whose status is not Success does not.
                                    If current.Response.ToLower = "false" Then
                                        successful = True
                                    End If
                                End Try
                                ' The counter drops after every attempt, whether it succeeded or
                                ' not. The loop ends once it goes below zero.
                                retry -= 1
                            Loop Until successful OrElse retry < 0 ' リトライ回数が0になるか、成功するまでループする.
                            '正しい制御ができてから実行する.
                            OnActionExecution(server, current, Nothing)

                        ' The request is split into tokens, and the first token chooses the FTP
                        ' verb, matched without regard to case.
                        Case Service.Ftp
                            ' Requestの設定をするので,Splitする.
                            Dim tokens() As String = StringUtils.SplitData(current.Request)
                            Do ' リトライ処理.

                                Try
                                    ' "login" only sets up a new client from tokens(1) and
                                    ' tokens(2). No call in this branch opens the connection; the
                                    ' later verbs in the same script use this client.
                                    If tokens(0).ToLower = "login" Then
                                        ftpConnection = New FtpClient()
                                        ' These units match the "timeout" verb, which multiplies
                                        ' by 1000, so 60000 equals "timeout 60".
                                        ftpConnection.Timeout = 60000
                                        ftpConnection.Server = server.Address
                                        ftpConnection.Username = tokens(1)
                                        ftpConnection.Password = tokens(2)
                                        ftpConnection.FileType = PSC.Framework.Net.Ftp.FileType.ASCII 'テキストで決めうち
                                        ftpConnection.Charset = "shift-jis"  'ftpのコードは決めうちしておく

                                    ElseIf tokens(0).ToLower = "logoff" Then
                                        ' Close runs only when the client is connected, so a
                                        ' "logoff" with no open session still succeeds.
                                        If ftpConnection.Connected Then ftpConnection.Close()
                                        'ここで切断してない時にエラーが入る

                                    ElseIf tokens(0).ToLower = "cd" Then
                                        ftpConnection.SetDirectory(tokens(1))
                                        '数値の確認必要ない（出力のみ）

                                    ElseIf tokens(0).ToLower = "get" Then
                                        '"GET 指定コマンドファイル;指定コマンドファイル"
                                        '"GET 指定コマンドファイル タイムスタンプ"

                                        'ディレクトリ階層但し"/"固定.最終フォルダは1つ.
                                        'コマンドファイル毎にパスは異なる（フォルダも異なる場合も有）
                                        'Ftpファイルアクセス前にフォルダ移動必要あり
                                        'フィルタはファイル単位.
                                        'ファイル名に"*"を含む場合で,ファイル名とパスは（；）で分割して存在するパス毎に処理

                                        If tokens(2).IndexOf("*") > -1 Then
                                            '２番目の引数にフィルタがある場合、対象フォルダ内のみ
                                            Dim filter As String = String.Empty
                                            ' A lone "*" means no filter and passes an empty
                                            ' string. A pattern such as "*.log" is passed
                                            ' unchanged, and matching files go into
                                            ' _workDirectory.
                                            If Not tokens(2) = "*" Then filter = tokens(2)
                                            Dim files() As FtpFile = ftpConnection.Get(tokens(1), filter, _workDirectory, True, False)

                                            parameters.Add(files)
                                        ElseIf String.Equals(tokens(2), "?MEMORY", StringComparison.InvariantCultureIgnoreCase) Then
                                            ' Tokens after "?MEMORY" are appended before the file
                                            ' lists. The invoker therefore sees the server, then
                                            ' those tokens, then one FtpFile array per path.
                                            For j As Integer = 3 To tokens.Length - 1
                                                parameters.Add(tokens(j))
                                            Next

                                            ' Each ";"-separated path must contain "/". Without
                                            ' one, IndexOf returns -1, Substring throws, and the
                                            ' attempt is retried.
                                            Dim paths() As String = tokens(1).Split(";"c)

                                            '検索はファイル単位で行う
                                            'パス、ファイル名は別々の場合、同じものは１つにまとめる
                                            '１２、２３、１２（左右別）
                                            Dim fpaths As New List(Of String)
                                            Dim fnames As New List(Of String)
                                            For Each p As String In paths
                                                Dim fpath As String = p.Substring(p.IndexOf("/"), p.LastIndexOf("/") - p.IndexOf("/") + 1)
                                                fpaths.Add(fpath)
                                                If p.IndexOf("*") > -1 AndAlso Not p.EndsWith("/*") Then
                                                    'ワイルドカードがあり、ディレクトリか？
                                                    fnames.Add(p.Substring(p.LastIndexOf("/") + 1))
                                                Else
                                                    fnames.Add(String.Empty)
                                                End If
                                            Next

                                            For j As Integer = 0 To fpaths.Count - 1

                                                Select Case server.SystemType
                                                    ' Only these two system types change directory
                                                    ' before the download. Other types pass the
                                                    ' directory only to Get.
                                                    Case SystemTypes.Compliant1Series, SystemTypes.Seemas
                                                        'FTPディレクトリ指定
                                                        ftpConnection.SetDirectory(fpaths(j))
                                                End Select

                                                'ファイルの上がってくる順番を時々によって異なる場合あり
                                                Dim files() As FtpFile = ftpConnection.Get(fpaths(j), fnames(j), False)
                                                parameters.Add(files)

                                                ' Each path gets its own event on a copy of the
                                                ' action whose Request is the path and name, such as
                                                ' "/log/a/ *.txt". The original action stays
                                                ' unchanged for the final event.
                                                Dim action As ActionEntity = current.Clone()
                                                action.Request = fpaths(j) & " " & fnames(j)
                                                OnActionExecution(server, action, Nothing)
                                            Next
                                        Else
                                            '"GET 指定コマンドファイル"の場合
                                            Dim f As String = String.Empty
                                            ' "?TEMPORARY" downloads to a new temp file name. Any
                                            ' other name is placed under _workDirectory.
                                            If String.Equals(tokens(2), "?TEMPORARY", StringComparison.InvariantCultureIgnoreCase) Then
                                                f = IO.Path.GetTempFileName()
                                            Else
                                                f = String.Concat(_workDirectory, "\", tokens(2))
                                            End If
                                            Dim file As FtpFile = ftpConnection.Get(tokens(1), f)
                                            parameters.Add(file)
                                        End If
                                    ElseIf tokens(0).ToLower = "put" Then
                                        Dim f As String = String.Empty
                                        ' For "put", tokens(1) is the local source and tokens(2)
                                        ' the remote target. "?TEMPORARY" uploads a newly created
                                        ' temp file.
                                        If String.Equals(tokens(1), "?TEMPORARY", StringComparison.InvariantCultureIgnoreCase) Then
                                            f = IO.Path.GetTempFileName()
                                        Else
                                            f = String.Concat(_workDirectory, "\", tokens(1))
                                        End If
                                        Dim file As FtpFile = ftpConnection.Put(f, tokens(2))
                                        parameters.Add(file)
                                    ElseIf tokens(0).ToLower = "mkdir" Then
                                        ' Each ";"-separated directory is sent as its own MKD
                                        ' command. A reply code other than 257 neither stops the
                                        ' loop nor fails the step.
                                        Dim dirs() As String = tokens(1).Split(";"c)
                                        For Each d As String In dirs
                                            Dim inv As Invoke = ftpConnection.Invoke(FtpCommand.Mkd, d, False)
                                            If inv.Response.Code <> 257 Then
                                                '次のパスが入ってくるとエラーを返してしまいます.
                                                'この場合、エラー扱いにしてはいけない。
                                            End If
                                        Next
                                    ElseIf tokens(0).ToLower = "delete" Then
                                        'ファイルは、指定された日付より新しいものは残す
                                        Dim deletes As New List(Of FtpFile)
                                        Dim files() As String = tokens(1).Split(";"c)

                                        'ファイルが多い順に並べる.
                                        Array.Sort(files)
                                        ' Sorting and then reversing gives descending order, so
                                        ' "/a/b/c" comes before "/a/b" and "/a". Deeper entries
                                        ' under a shared prefix are therefore removed before their
                                        ' parents.
                                        Array.Reverse(files)

                                        For Each f As String In files
                                            ' Each entry is deleted and then announced through its
                                            ' own event on a copy of the action carrying that
                                            ' entry as its Request.
                                            deletes.AddRange(ftpConnection.Delete(f, String.Empty, True, True))

                                            Dim action As ActionEntity = current.Clone()
                                            action.Request = f
                                            OnActionExecution(server, action, Nothing)
                                        Next
                                    ElseIf tokens(0).ToLower = "list" Then
                                        '新規追加
                                        'Ftpのディレクトリ移動
                                        Select Case server.SystemType
                                            Case SystemTypes.Compliant1Series, SystemTypes.Seemas
                                                ' As with the memory download, only these system
                                                ' types change directory before listing.
                                                ftpConnection.SetDirectory(tokens(1))
                                        End Select
                                        ' The listing goes into the parameters first, followed by
                                        ' any tokens after the directory.
                                        Dim files As Listing = ftpConnection.List(tokens(1), True)
                                        parameters.Add(files)
                                        For index As Integer = 2 To tokens.Length - 1
                                            parameters.Add(tokens(index))
                                        Next
                                    ElseIf tokens(0).ToLower = "timeout" Then
                                        Dim time As Integer = 0
                                        If Integer.TryParse(tokens(1), time) Then
                                            ' The value is in seconds, so "timeout 30" sets 30000.
                                            ' A token that does not parse leaves the timeout
                                            ' unchanged, and the step still succeeds.
                                            ftpConnection.Timeout = time * 1000
                                        End If
                                    End If
                                    ' Every verb reaches this line, including one that matches no
                                    ' branch, so an unknown verb also counts as success.
                                    successful = True
                                Catch ex As Exception
                                    ' A failed attempt is reported unless IgnoreException is set,
                                    ' and the loop then retries the same verb with the same
                                    ' tokens.
                                    If Not current.IgnoreException Then
                                        OnActionExecution(server, current, ex)
                                    End If
                                    '失敗時にはエラーな理由が異なる場合（１つめは確認、２つめはログで追いかける）
                                    '「コマンドファイルが異なる！」
                                    '「コマンドファイルがないのか認証できてない」
                                    '「ログがない」』
                                End Try
                                retry -= 1
                            Loop Until successful OrElse retry < 0 ' リトライ回数が0になるか、成功するまでループする.
                            '正しい制御ができてから実行する.
                            OnActionExecution(server, current, Nothing)

                        ' Telnet follows the same retry rules. Any verb other than login or logoff
                        ' is sent as a raw line.
                        Case Service.Telnet
                            Dim tokens() As String = StringUtils.SplitData(current.Request)
                            Dim responses As String = String.Empty
                            Do ' リトライ処理.
                                ' Clearing the text on each attempt keeps output from a failed try
                                ' out of the result that gets stored.
                                responses = String.Empty
                                Try
                                    If tokens(0).ToLower = "login" Then
                                        telnetClient = New PSC.Framework.Net.Telnet.Telnet()
                                        ' The connect timeout is 30000 and the receive timeout
                                        ' 180000. The Common "telnet timeout" step can later
                                        ' change the receive timeout.
                                        telnetClient.ConnectTimeout = 30000
                                        telnetClient.ReceiveTimeout = 180000
                                        telnetClient.Charset = "euc-jp"
                                        '３つめが　passwd:の　パスワード，
                                        '６つめ　/etc/sniaのパスワード
                                        If tokens.Length >= 4 Then
                                            ' With four or more tokens, tokens(1) to tokens(3) go
                                            ' to the login in order.
                                            telnetClient.Login(server.Address, tokens(1), tokens(2), tokens(3))
                                        Else
                                            ' With fewer tokens, the first two credentials are
                                            ' empty. tokens(1) and tokens(2) go to the later
                                            ' arguments, with the literal "word :" between them.
                                            telnetClient.Login(server.Address, String.Empty, String.Empty, tokens(1), "word :", tokens(2))
                                        End If
                                    ElseIf tokens(0).ToLower = "logoff" Then
                                        ' As with FTP, logoff closes only a connected client, so
                                        ' it cannot fail on a closed session.
                                        If telnetClient.Connected Then telnetClient.Close()
                                    Else
                                        ''Seemas処理です
                                        '処理の流れ（これでいい、動作確認中）
                                        'vi /etc/
                                        'sytest2
                                        '$
                                        'cd /Command/Manager
                                        'suu start command_handle1

                                        '処理の流れ（Directoryの変更）
                                        'vi /Command/template/command_file.txt
                                        'C001 0 0 NOP
                                        telnetClient.Send(current.Request & Chr(13))
                                        ' When a Response is set, output is collected up to that
                                        ' text, so Response works as the prompt or marker to wait
                                        ' for.
                                        If Not String.IsNullOrEmpty(current.Response) Then
                                            responses &= telnetClient.WaitFor(current.Response)
                                        Else
                                            ' With no Response there is no prompt to wait for: the
                                            ' step takes the text that has come, once it is more
                                            ' than blanks (such as the rest of the last prompt).
                                            Do
                                                responses &= telnetClient.Stream.Read()
                                            Loop Until responses.Trim().Length > 0
                                        End If
                                    End If
                                    ' The text is added after every successful attempt, including
                                    ' login and logoff, where it is an empty string.
                                    successful = True
                                    parameters.Add(responses)
                                Catch ex As Exception
                                    If Not current.IgnoreException Then
                                        OnActionExecution(server, current, ex)
                                    End If
                                End Try
                                retry -= 1
                            Loop Until successful OrElse retry < 0 ' リトライ回数が0になるか、成功するまでループする.
                            OnActionExecution(server, current, Nothing)

                        ' Common steps have no retry loop and run once.
                        Case Service.Common
                            Dim tokens() As String = StringUtils.SplitData(current.Request)
                            Try
                                If tokens(0).ToLower = "ftp" Then
                                    '#ifdef VACUUM
                                    '##ファイル転送
                                    'Vauum装置接続に使用
                                    'ファイル取得関連ではない
                                    successful = True
                                    ' The live FTP client and the action go into the parameters so
                                    ' the invoker can keep using the same session.
                                    parameters.Add(ftpConnection)
                                    parameters.Add(current)

                                    For j As Integer = 1 To tokens.Length - 1
                                        parameters.Add(tokens(j))
                                    Next

                                    OnActionExecution(server, current, Nothing)
                                ElseIf tokens(0).ToLower = "telnet" Then
                                    '#ifdef COMPLIANT
                                    '##ログ取得
                                    ''#ifdef VACUUM
                                    ''##装置状態取得
                                    'Vauum装置接続に使用
                                    'ファイル取得関連ではない

                                    If tokens(1).ToLower = "timeout" Then
                                        Dim time As Integer = 0
                                        If Integer.TryParse(tokens(2), time) Then
                                            ' Unlike the FTP "timeout" verb, this value is stored
                                            ' unscaled. If it fails to parse, successful stays
                                            ' False and the action throws unless IgnoreException
                                            ' is set.
                                            telnetClient.ReceiveTimeout = time
                                            successful = True
                                            OnActionExecution(server, current, Nothing)
                                        End If
                                    End If
                                Else
                                    ' Any other verb passes the action and all tokens, including
                                    ' the verb itself, on to the invoker.
                                    parameters.Add(current)
                                    For j As Integer = 0 To tokens.Length - 1
                                        parameters.Add(tokens(j))
                                    Next
                                    successful = True
                                End If
                            Catch ex As Exception
                                ' Errors here are reported even when IgnoreException is set.
                                OnActionExecution(server, current, ex)
                            End Try

                        Case Service.UserProcess
                            Try
                                ' The process gets the live list rather than a copy, so anything
                                ' it appends reaches the invoker below.
                                _process.Execute(server, current, parameters)
                                successful = True
                            Catch ex As Exception
                                If Not current.IgnoreException Then _
                                    OnActionExecution(server, current, ex)
                            End Try

                            ' This closing event is raised whether the process succeeded or not; a
                            ' failure was already reported above.
                            OnActionExecution(server, current, Nothing)
                    End Select

                    ' オプション設定.
                    If Not String.IsNullOrEmpty(current.Identifier) Then
                        ' The copy carries the Identifier as its Request, so handlers can tell the
                        ' invoker step apart from the service step.
                        Dim action As ActionEntity = current.Clone()
                        action.Request = current.Identifier
                        Try
                            ' The invoker receives a snapshot of the parameters: the server first,
                            ' then whatever the service step appended.
                            _invoker.Invoke(current.Identifier, parameters.ToArray())
                            OnActionExecution(server, action, Nothing)
                        Catch ex As Exception
                            OnActionExecution(server, action, ex)
                            ' An invoker failure fails the action even when the service step
                            ' succeeded.
                            successful = False
                        End Try
                    End If

                    ' 失敗した場合.
                    If Not successful AndAlso Not current.IgnoreException Then
                        ' The exception carries the action, so the outer Catch can log its Service
                        ' and Request.
                        Throw New ScriptException(current) ' RetryOrException, GoToStep, Terminate, GoToCommand.
                    End If

                    ' Progress after an action counts it as done. With 3 actions, finishing the
                    ' second gives 66.67, which rounds to 67.
                    OnProgressChange(CInt(CType(i + 1, Double) / CType(actions.Count, Double) * 100))
                Next

                ' The Completed state is raised only when a "Complete" message exists. Without
                ' one, a successful run raises no state event.
                If _messages.ContainsKey("Complete") Then _
                    OnProcessStateChange(ProcessState.Completed, _messages("Complete"))
            Catch ex As Exception
                ' デバイスデータ取得例外, FTPコネクション例外, Tccj製例外, FTPアクション例外.
                TraceWrite(If(TypeOf ex Is ScriptException, DirectCast(ex, ScriptException).Action, Nothing), ex)
                ' The Error state is raised before Throw rethrows, so handlers hear of the failure
                ' even if the caller catches it.
                OnProcessStateChange(ProcessState.Error, ex)
                Throw
            Finally
                Try
                    ' The most recent clients are closed quietly, so a close error cannot replace
                    ' the exception being rethrown.
                    If ftpConnection.Connected Then ftpConnection.Close()
                Catch
                End Try
                Try
                    If telnetClient.Connected Then telnetClient.Close()
                Catch
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' 例外が発生した場合にログに書き込みます.
        ''' </summary>
        ''' <param name="action">アクションデータが設定されている場合.</param>
        ''' <param name="ex">例外オブジェクト.</param>
        Private Sub TraceWrite(ByVal action As ActionEntity, ByVal ex As Exception)
            Dim sb As New StringBuilder()
            ' VB strings have no escape sequences, so "\n" here is two literal characters. They
            ' are turned into CRLF at the Replace below.
            sb.AppendFormat("[{0}]\n", Now)
            If action IsNot Nothing Then
                sb.AppendFormat("(Service)   {0}\n", action.Service)
                sb.AppendFormat("(Request)   {0}\n", action.Request)
            End If
            sb.AppendFormat("(Source)    {0}\n", ex.Source)
            sb.AppendFormat("(Message)   {0}\n", ex.Message)
            sb.AppendFormat("(StackTrace)\n{0}\n", ex.StackTrace)

            sb = sb.Replace("\n", vbCrLf)
            ' The same text goes both to Trace.WriteLine and to the "debug" LogWriter.
            Trace.WriteLine(sb.ToString())
            _trace.Write(sb.ToString())
        End Sub


#Region " Event Invoke Methods "

        ''' <summary>プロセスの実行状態が変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="state">プロセスの実行状態.</param>
        Protected Overridable Overloads Sub OnProcessStateChange(ByVal state As ProcessState)
            ' An empty message is passed so every overload ends in the one that builds the event
            ' arguments.
            OnProcessStateChange(state, String.Empty)
        End Sub

        ''' <summary>プロセスの実行状態が変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="state">プロセスの実行状態.</param>
        ''' <param name="message">実行結果. 終了時に画面に表示する文字列.</param>
        Protected Overridable Overloads Sub OnProcessStateChange(ByVal state As ProcessState, ByVal message As String)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, message))
        End Sub

        ''' <summary>プロセスの実行状態が変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="state">プロセスの実行状態.</param>
        ''' <param name="ex">発生した例外.</param>
        Protected Overridable Overloads Sub OnProcessStateChange(ByVal state As ProcessState, ByVal ex As Exception)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, ex))
        End Sub

        ''' <summary>プロセスの実行状態が変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="state">プロセスの実行状態.</param>
        ''' <param name="message">実行結果. 終了時に画面に表示する文字列.</param>
        ''' <param name="ex">発生した例外.</param>
        Protected Overridable Overloads Sub OnProcessStateChange(ByVal state As ProcessState, ByVal message As String, ByVal ex As Exception)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, message, ex))
        End Sub

        ''' <summary>プロセスの実行状態が変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="e">ProcessStateChangedEventArgsオブジェクト.</param>
        Protected Overridable Overloads Sub OnProcessStateChange(ByVal e As ProcessStateChangedEventArgs)
            ' ProcessStateChangedEvent is the delegate field VB creates for the event. It is
            ' Nothing when no handler is attached.
            If ProcessStateChangedEvent Is Nothing Then Exit Sub
            If Me._synchronizingObject IsNot Nothing Then
                ' BeginInvoke queues the handlers and returns at once, so Execute does not wait
                ' for state handlers.
                Me._synchronizingObject.BeginInvoke(ProcessStateChangedEvent, New Object() {Me, e})
            Else
                RaiseEvent ProcessStateChanged(Me, e)
            End If
        End Sub

        ''' <summary>プログレスが変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="percentage">全体の終了したタスクのパーセンテージ.</param>
        Protected Overridable Overloads Sub OnProgressChange(ByVal percentage As Integer)
            OnProgressChange(percentage, String.Empty)
        End Sub

        ''' <summary>プログレスが変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="percentage">全体の終了したタスクのパーセンテージ.</param>
        ''' <param name="message">実行結果. 終了時に画面に表示する文字列.</param>
        Protected Overridable Overloads Sub OnProgressChange(ByVal percentage As Integer, ByVal message As String)
            OnProgressChange(New ProgressChangedEventArgs(percentage, message))
        End Sub

        ''' <summary>プログレスが変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="e">ProgressChangedEventArgssオブジェクト.</param>
        Protected Overridable Overloads Sub OnProgressChange(ByVal e As ProgressChangedEventArgs)
            ' No handlers means no arguments are built and nothing is posted.
            If ProgressChangedEvent Is Nothing Then Exit Sub
            If Me._synchronizingObject IsNot Nothing Then
                ' Progress is posted the same way as state, so a handler may run after Execute has
                ' moved on.
                Me._synchronizingObject.BeginInvoke(ProgressChangedEvent, New Object() {Me, e})
            Else
                RaiseEvent ProgressChanged(Me, e)
            End If
        End Sub

        ''' <summary>スクリプトの実行状態が変化した場合に発生するイベントを発生させます.</summary>
        ''' <param name="eventType">イベント種類(状態).</param>
        ''' <param name="server">イベント発生時のサーバ.</param>
        ''' <param name="exception">発生した例外.</param>
        Private Overloads Sub OnStatusChanged(ByVal eventType As Integer, ByVal server As INetDevice, ByVal exception As Exception)
            If StatusChangedEvent Is Nothing Then Exit Sub
            If Me._synchronizingObject IsNot Nothing Then
                ' The arguments are built inside each branch, so nothing is created when no
                ' handler is attached.
                Me._synchronizingObject.BeginInvoke(StatusChangedEvent, New Object() {Me, New StatusChangedEventArgs(eventType, server, exception)})
            Else
                RaiseEvent StatusChanged(Me, New StatusChangedEventArgs(eventType, server, exception))
            End If
        End Sub

        ''' <summary>アクションが実行された場合に発生するイベントを発生させます.</summary>
        ''' <param name="device">イベント発生時のデバイス.</param>
        ''' <param name="action">実行されたアクションオブジェクト.</param>
        ''' <param name="exception">発生した例外.</param>
        Protected Overloads Sub OnActionExecution(ByVal device As INetDevice, ByVal action As ActionEntity, ByVal exception As Exception)
            If ActionExecutionEvent Is Nothing Then Exit Sub
            If Me._synchronizingObject IsNot Nothing Then
                ' Invoke waits for the handlers, so each action event is handled before Execute
                ' goes on to the next step or retry.
                Me._synchronizingObject.Invoke(ActionExecutionEvent, New Object() {Me, New ActionExecutionEventArgs(device, action, exception)})
            Else
                RaiseEvent ActionExecution(Me, New ActionExecutionEventArgs(device, action, exception))
            End If
        End Sub

#End Region

    End Class
End Namespace
