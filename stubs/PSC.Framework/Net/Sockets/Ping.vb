' Stand-in for PSC.Framework.Net.Sockets.Ping (the maker's framework, not to be had): an ICMP echo
' through System.Net.NetworkInformation.
Imports System.Net.NetworkInformation

Namespace Net.Sockets

    Public Class Ping

        ''' <summary>How long Send waits for the echo, in milliseconds.</summary>
        Public Property Timeout As Integer = 5000

        Public Function Send(ByVal host As String) As PingReply
            Using pinger As New System.Net.NetworkInformation.Ping()
                Return pinger.Send(host, Timeout)
            End Using
        End Function

    End Class

End Namespace
