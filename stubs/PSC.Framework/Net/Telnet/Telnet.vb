' Stand-in for PSC.Framework.Net.Telnet (the maker's framework, not to be had): the Telnet client
' and its text stream. The members that talk to a host are not written yet: they throw
' NotImplementedException until the controller-commands work gives them their session.
Namespace Net.Telnet

    Public Class TelnetStream

        ''' <summary>The text that has arrived since the last read.</summary>
        Public Function Read() As String
            Throw New NotImplementedException()
        End Function

    End Class

    Public Class Telnet

        ''' <summary>Milliseconds to wait for the connection.</summary>
        Public Property ConnectTimeout As Integer
        ''' <summary>Milliseconds to wait for text from the host.</summary>
        Public Property ReceiveTimeout As Integer
        Public Property Charset As String
        Public ReadOnly Property Stream As New TelnetStream

        Public ReadOnly Property Connected() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Sub Close()
        End Sub

        Public Sub Login(ByVal host As String, ByVal first As String, ByVal second As String, ByVal third As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub Login(ByVal host As String, ByVal first As String, ByVal second As String, ByVal third As String, ByVal prompt As String, ByVal fourth As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub Send(ByVal text As String)
            Throw New NotImplementedException()
        End Sub

        Public Function WaitFor(ByVal text As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
