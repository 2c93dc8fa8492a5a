Imports System.IO
Imports Midarel.Controller
Imports Midarel.Entity
Imports Midarel.Manager
Imports PSC.Framework.Attribute
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Ftp
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.UI.Forms.Control

''' <summary>CommandManager runs the shipped script (Config\Script.xml) against the controller stand-in, started here on free loopback ports.</summary>
Public Class CommandTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own random temp folder for
    ''' device and work files, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly _device As String = Path.Combine(_root, "device")
    Private ReadOnly _work As String = Path.Combine(_root, "work")
    Private ReadOnly _invoker As New Recorder()
    ''' <summary>
    ''' Only events that carry an exception are kept, so an empty list means no step reported a
    ''' failure.
    ''' </summary>
    Private ReadOnly _failures As New List(Of ActionExecutionEventArgs)
    Private ReadOnly _states As New List(Of ProcessState)
    Private ReadOnly _process As New Recorder.Process()
    Private _controller As ControllerStandIn.Controller

    Public Sub New()
        ' The tree the controller serves: three files under logs and one under system, which the
        ' script's steps download, list and read.
        Directory.CreateDirectory(Path.Combine(_device, "logs"))
        Directory.CreateDirectory(Path.Combine(_device, "system"))
        Directory.CreateDirectory(_work)
        System.IO.File.WriteAllText(Path.Combine(_device, "logs", "a.log"), "alpha")
        System.IO.File.WriteAllText(Path.Combine(_device, "logs", "index.txt"), "index")
        System.IO.File.WriteAllText(Path.Combine(_device, "logs", "notes.txt"), "notes")
        System.IO.File.WriteAllText(Path.Combine(_device, "system", "config.txt"), "units=2")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _controller.Dispose()
        Directory.Delete(_root, True)
    End Sub

    ''' <summary>
    ''' The controller accepts user admin with this password while the script keeps its own
    ''' credentials, so passing another password makes the script's login fail.
    ''' </summary>
    Private Sub Execute(ByVal operation As Integer, Optional ByVal password As String = "secret")
        _controller = New ControllerStandIn.Controller(_device, 0, 0, "admin", password)
        ' Both ports are shared settings, so they are pointed at this test's controller, whose
        ' ports were chosen free by passing 0, before the script connects.
        FtpClient.Port = _controller.FtpPort
        PSC.Framework.Net.Telnet.Telnet.Port = _controller.TelnetPort
        Dim manager As New CommandManager(_invoker, _process)
        manager.Messages = New Dictionary(Of String, String) From {{"Complete", "done"}}
        manager.WorkDirectory = _work
        AddHandler manager.ActionExecution, Sub(sender, e) If e.Exception IsNot Nothing Then _failures.Add(e)
        AddHandler manager.ProcessStateChanged, Sub(sender, e) _states.Add(e.State)
        manager.Load()
        manager.Execute(operation, New ServerEntity("controller") With {.Address = "127.0.0.1", .SystemType = SystemTypes.Compliant})
    End Sub

    <Fact>
    Public Sub RunsTheWholeScriptAgainstTheController()
        Execute(0)

        Assert.Empty(_failures)
        Assert.Equal(ProcessState.Completed, _states.Single())
        Assert.Equal("alpha", System.IO.File.ReadAllText(Path.Combine(_work, "a.log")))
        Assert.Equal("units=2", System.IO.File.ReadAllText(Path.Combine(_work, "config.txt")))
        ' Each recorded args array holds the device first and what the step produced second; the
        ' memory step's single FtpFile keeps index.txt in its LocalStream instead of on disk.
        Assert.Equal("index", New StreamReader(DirectCast(_invoker.Results("memory")(1), FtpFile()).Single().LocalStream).ReadToEnd())
        Assert.EndsWith(" config.txt", DirectCast(_invoker.Results("list")(1), Listing).Single())
        ' GetFileSystemEntries throws for a missing folder, so this also requires the script to
        ' have created backup before leaving it empty.
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(_device, "backup")))
        Assert.Contains("index.txt", CStr(_invoker.Results("telnet")(1)))
        Assert.Contains("ready", CStr(_invoker.Results("echo")(1)))
        Assert.True(_process.Ran)
    End Sub

    <Fact>
    Public Sub AFailingLoginStopsTheScript()
        Dim ex As ScriptException = Assert.Throws(Of ScriptException)(Sub() Execute(1, "other"))

        Assert.Equal("get /logs/missing.log missing.log", ex.Action.Request)
        ' 530 is the FTP reply for a refused login; a single failure and a single Error state show
        ' the script stops at its first failing step.
        Assert.StartsWith("530", _failures.Single().Exception.Message)
        Assert.Equal(ProcessState.Error, _states.Single())
    End Sub

    <Fact>
    Public Sub AMissingRemoteFileFailsItsStep()
        Dim ex As ScriptException = Assert.Throws(Of ScriptException)(Sub() Execute(1))

        Assert.Equal("get /logs/missing.log missing.log", ex.Action.Request)
        ' 550 is the FTP reply for an unavailable file, and no partial missing.log may be left in
        ' the work folder.
        Assert.StartsWith("550", _failures.Single().Exception.Message)
        Assert.False(System.IO.File.Exists(Path.Combine(_work, "missing.log")))
    End Sub

    <Fact>
    Public Sub AnIgnoredFailureLetsTheScriptGoOn()
        Execute(2)

        ' Operation 2 ignores its failing step, so no event with an exception is recorded, the run
        ' completes, and listing logs shows all three files.
        Assert.Empty(_failures)
        Assert.Equal(ProcessState.Completed, _states.Single())
        Assert.Equal(3, DirectCast(_invoker.Results("list")(1), Listing).Count)
    End Sub

    <Fact>
    Public Sub AnActionCancelledByItsHandlerDoesNotRun()
        ' Only the list step asks the ActionExecuting handlers, so cancelling here affects that
        ' step alone.
        AddHandler _invoker.ActionExecuting, Sub(sender, e) e.Cancel = True
        Execute(2)

        Assert.False(_invoker.Results.ContainsKey("list"))
    End Sub

    ''' <summary>Keeps what the script hands to its identifiers.</summary>
    Private Class Recorder
        Inherits AbstractInvoker

        ''' <summary>
        ''' Keyed by identifier; each value is the args array the script passed, replaced when that
        ''' identifier runs again.
        ''' </summary>
        Public ReadOnly Results As New Dictionary(Of String, Object())

        <Invoke("memory")>
        Private Sub OnMemory(ByVal args() As Object)
            Results("memory") = args
        End Sub

        ''' <summary>Asks the ActionExecuting handlers first and keeps nothing when they cancel.</summary>
        <Invoke("list")>
        Private Sub OnList(ByVal args() As Object)
            Dim cancel As Boolean = False
            ' The flag goes to the handlers and comes back set when one of them cancels, which the
            ' cancelling test relies on.
            OnActionExecuting(DirectCast(args(0), INetDevice), Nothing, cancel)
            If Not cancel Then Results("list") = args
        End Sub

        <Invoke("telnet")>
        Private Sub OnTelnet(ByVal args() As Object)
            Results("telnet") = args
        End Sub

        <Invoke("echo")>
        Private Sub OnEcho(ByVal args() As Object)
            Results("echo") = args
        End Sub

        Public Class Process
            Inherits AbstractProcessManager

            Public Ran As Boolean

            ''' <summary>
            ''' Only records that the script reached its process step; the server, action and args
            ''' are not looked at.
            ''' </summary>
            Public Overrides Sub Execute(ByVal server As INetDevice, ByVal action As ActionEntity, ByVal args As List(Of Object))
                Ran = True
            End Sub
        End Class

    End Class

End Class
