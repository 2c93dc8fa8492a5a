' Stand-in for PSC.Framework.Net.Sockets.Ping (the maker's framework, not to be had): an ICMP echo
' through System.Net.NetworkInformation.
Imports System.Net.NetworkInformation

Namespace Net.Sockets

    Public Class Ping

        Public Function Send(ByVal host As String) As PingReply
            Using pinger As New System.Net.NetworkInformation.Ping()
                Return pinger.Send(host)
            End Using
        End Function

    End Class

End Namespace
