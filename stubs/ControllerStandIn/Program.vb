' A plain stand-in for a central controller (a device, not to be had): it serves a folder over FTP
' and gives a Telnet login and command prompt, on loopback only, for Midarel's CommandManager.
' Usage: ControllerStandIn ftpPort telnetPort [folder] [user password]
' (folder defaults to root\ beside the program, user and password to admin and secret).
Imports System.IO

Module Program

    Sub Main(ByVal args() As String)
        If args.Length < 2 Then
            Console.Error.WriteLine("Usage: ControllerStandIn ftpPort telnetPort [folder] [user password]")
            Environment.Exit(2)
        End If
        Dim folder As String = If(args.Length > 2, args(2), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "root"))
        Dim user As String = If(args.Length > 4, args(3), "admin")
        Dim password As String = If(args.Length > 4, args(4), "secret")
        Dim controller As New Controller(Path.GetFullPath(folder), CInt(args(0)), CInt(args(1)), user, password)
        Console.WriteLine("Controller stand-in: FTP on 127.0.0.1:{0}, Telnet on 127.0.0.1:{1}, folder {2}, user {3}", controller.FtpPort, controller.TelnetPort, Path.GetFullPath(folder), user)
        Console.WriteLine("Stop it with Ctrl+C.")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
