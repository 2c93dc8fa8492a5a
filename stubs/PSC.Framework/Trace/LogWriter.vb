' Stand-in for PSC.Framework.Trace.LogWriter (the maker's framework, not to be had): appends text
' to the log file named after the writer, <Name>.log in the application folder.
Namespace Trace

    Public Class LogWriter

        Public Property Name As String

        Public Sub Write(ByVal text As String)
            Dim path As String = IO.Path.Combine(Util.AppUtils.GetAppPath(), Name & ".log")
            IO.File.AppendAllText(path, text)
        End Sub

    End Class

End Namespace
