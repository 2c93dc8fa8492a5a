Imports System.IO
Imports Midarel.Controller
Imports Midarel.Entity
Imports Midarel.Manager
Imports PSC.Framework.Attribute
Imports PSC.Framework.Net
Imports PSC.Framework.Net.Ftp
Imports PSC.Framework.Net.Scripts
Imports PSC.Framework.UI.Forms.Control
Imports PSC.Framework.Util

''' <summary>
''' Commands to a central controller: runs the operations of the script (Config\Script.xml) against
''' the controller at 127.0.0.1, on the FTP and Telnet ports of App.config (FtpPort, TelnetPort),
''' where the controller stand-in (stubs/ControllerStandIn) listens. Files are fetched into a
''' work folder in the temporary folder.
''' </summary>
Module Commands

    Sub Run()
        Dim work As String = Path.Combine(Path.GetTempPath(), "midarel-commands")
        If Directory.Exists(work) Then Directory.Delete(work, True)
        Directory.CreateDirectory(work)
        FtpClient.Port = CInt(AppUtils.GetAppSetting("FtpPort"))
        PSC.Framework.Net.Telnet.Telnet.Port = CInt(AppUtils.GetAppSetting("TelnetPort"))
        Dim server As New ServerEntity("Controller") With {.Address = "127.0.0.1", .SystemType = SystemTypes.Compliant}

        Dim manager As New CommandManager(New Invoker(), New Summary(work))
        manager.Messages = New Dictionary(Of String, String) From {
            {"Ping", "Asking the controller"}, {"Ftp", "Moving files"}, {"Telnet", "Running a command"},
            {"Process", "Summing up"}, {"Complete", "Script finished"}}
        manager.WorkDirectory = work
        AddHandler manager.ProgressChanged, Sub(sender, e) If e.Message <> String.Empty Then Console.WriteLine("  {0,3}% {1}", e.Percentage, e.Message)
        AddHandler manager.ActionExecution,
            Sub(sender, e)
                ' The step itself; a second event whose Request is the identifier tells that the invoker ran.
                If e.Action.Request = e.Action.Identifier AndAlso e.Exception Is Nothing Then Return
                Console.WriteLine("    {0} {1}{2}", e.Action.Service, e.Action.Request, If(e.Exception Is Nothing, String.Empty, " FAILED: " & e.Exception.Message))
            End Sub
        AddHandler manager.ProcessStateChanged, Sub(sender, e) Console.WriteLine("  {0}: {1}", e.State, e.Message)
        manager.Load()

        For Each operation As Integer In {0, 1, 2}
            Console.WriteLine("Script operation {0} on {1} ({2}, FTP port {3}, Telnet port {4}):", operation, server.Name, server.Address, FtpClient.Port, PSC.Framework.Net.Telnet.Telnet.Port)
            Try
                manager.Execute(operation, server)
            Catch ex As Exception
                Console.WriteLine("  stopped: {0}", ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>Receives the results of the script steps that carry an identifier.</summary>
    Private Class Invoker
        Inherits AbstractInvoker

        <Invoke("ping")>
        Private Sub OnPing(ByVal args() As Object)
            Console.WriteLine("      {0} at {1} answers", DirectCast(args(0), INetDevice).Name, DirectCast(args(0), INetDevice).Address)
        End Sub

        <Invoke("logs")>
        Private Sub OnLogs(ByVal args() As Object)
            For Each file As FtpFile In DirectCast(args(1), FtpFile())
                Console.WriteLine("      fetched {0}", file.RemoteFileName)
            Next
        End Sub

        <Invoke("file")>
        Private Sub OnFile(ByVal args() As Object)
            ' The invoker runs after a failed step too, without the step's result.
            If args.Length > 1 Then Console.WriteLine("      moved {0}", DirectCast(args(1), FtpFile).RemoteFileName)
        End Sub

        <Invoke("memory")>
        Private Sub OnMemory(ByVal args() As Object)
            For Each file As FtpFile In DirectCast(args(1), FtpFile())
                Console.WriteLine("      read {0} into memory: ""{1}""", file.RemoteFileName, New StreamReader(file.LocalStream).ReadToEnd().Trim())
            Next
        End Sub

        <Invoke("list")>
        Private Sub OnList(ByVal args() As Object)
            If args.Length < 2 Then Return
            For Each line As String In DirectCast(args(1), Listing)
                Console.WriteLine("      " & line)
            Next
        End Sub

        <Invoke("ftp")>
        Private Sub OnFtp(ByVal args() As Object)
            Console.WriteLine("      {0}: FTP client for {1} connected {2}", args(3), DirectCast(args(1), FtpClient).Server, DirectCast(args(1), FtpClient).Connected)
        End Sub

        <Invoke("telnet")>
        Private Sub OnTelnet(ByVal args() As Object)
            ' The answer runs up to the next prompt.
            For Each line As String In DirectCast(args(1), String).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                If line.Trim() <> "$" Then Console.WriteLine("      > " & line.Trim())
            Next
        End Sub

    End Class

    ''' <summary>The user process step: tells what the run left in the work folder.</summary>
    Private Class Summary
        Inherits AbstractProcessManager

        Private ReadOnly _work As String

        Public Sub New(ByVal work As String)
            _work = work
        End Sub

        Public Overrides Sub Execute(ByVal server As INetDevice, ByVal action As ActionEntity, ByVal args As List(Of Object))
            Dim names As IEnumerable(Of String) = Directory.GetFiles(_work).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n)
            Console.WriteLine("      {0}: work folder {1} holds {2}", action.Request, _work, String.Join(", ", names))
        End Sub

    End Class

End Module
