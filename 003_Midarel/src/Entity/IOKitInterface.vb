' Extends a relay interface with network addressing (IP address, subnet mask, default gateway) and
' a channel-count type. The address strings are stored exactly as given, with no format check.
' Cloning goes through CloneableClone, which builds a fresh instance with the default constructor.
' It then copies the interface number, a newly cloned channel array and the four values declared
' here, so the copy holds no Channel objects from the source.
Imports System.Xml.Serialization

Namespace Entity
    Public Class IOKitInterface
        Inherits RelayInterface

        Private _ipAddress As String = String.Empty
        Private _subnetMask As String = String.Empty
        Private _defaultGateway As String = String.Empty
        ''' <summary>
        ''' Starts at IOKit1. Unlike the three address strings it has no XmlAttribute, so
        ''' XmlSerializer writes it as a child element rather than an attribute.
        ''' </summary>
        Private _channelCountType As IOKitChannelCountTypes = IOKitChannelCountTypes.IOKit1

        <XmlAttributeAttribute()> _
        Public Property IPAddress() As String
            Get
                Return _ipAddress
            End Get
            Set(ByVal value As String)
                _ipAddress = value
            End Set
        End Property

        <XmlAttributeAttribute()> _
        Public Property SubnetMask() As String
            Get
                Return _subnetMask
            End Get
            Set(ByVal value As String)
                _subnetMask = value
            End Set
        End Property

        <XmlAttributeAttribute()> _
        Public Property DefaultGateway() As String
            Get
                Return _defaultGateway
            End Get
            Set(ByVal value As String)
                _defaultGateway = value
            End Set
        End Property

        Public Property ChannelCountType() As IOKitChannelCountTypes
            Get
                Return _channelCountType
            End Get
            Set(ByVal value As IOKitChannelCountTypes)
                _channelCountType = value
            End Set
        End Property

        ''' <summary>
        ''' Passes 0 channels and positive logic to the base. CloneableClone builds its copy through
        ''' this constructor and then replaces the channels.
        ''' </summary>
        Public Sub New()
            MyBase.New(0, SignalLogics.Positive)
        End Sub

        Public Sub New(ByVal maxChannel As Integer, ByVal logic As SignalLogics)
            MyBase.New(maxChannel, logic)
        End Sub

        ''' <summary>
        ''' Declared as returning RelayInterface, though the object is an IOKitInterface; CType only
        ''' converts the Object that CloneableClone returns.
        ''' </summary>
        Public Function Clone() As RelayInterface
            Return CType(Me.CloneableClone(), IOKitInterface)
        End Function

        Protected Function CloneableClone() As Object
            Dim copy As New IOKitInterface()
            With copy
                .InterfaceNo = Me.InterfaceNo
                ' Sized from the source, so the copy keeps the source's channel count, not the 0
                ' the constructor passed. An empty Channels array gives newChannels(-1), a
                ' zero-length array, and the loop runs no times. Channels itself must not be
                ' Nothing.
                Dim newChannels(Me.Channels.Length - 1) As Channel
                For i As Integer = 0 To Me.Channels.Length - 1
                    newChannels(i) = Me.Channels(i).Clone()
                Next
                .Channels = newChannels
                .IPAddress = Me._ipAddress
                .SubnetMask = Me._subnetMask
                .DefaultGateway = Me._defaultGateway
                .ChannelCountType = Me._channelCountType
            End With
            Return copy
        End Function

    End Class
End Namespace
