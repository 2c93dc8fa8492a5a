' Stand-in for PSC.Framework.Net.INetDevice (the maker's framework, not to be had): a device on the
' network, known by its name and address.
Namespace Net

    Public Interface INetDevice
        Property Name() As String
        Property Address() As String
    End Interface

End Namespace
