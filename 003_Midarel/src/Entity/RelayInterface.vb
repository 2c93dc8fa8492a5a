' Describes one input interface of a relay device: its interface number and a fixed array of
' channels, each created with the same signal logic. Channels can be picked out by I/O function,
' and the interface can be copied channel by channel into a new array. Interfaces sort by
' interface number.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity

    ''' <summary>
    ''' 中間装置の入力インターフェース情報を保持するクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RelayInterface
        Implements IComparable, ICloneable

#Region " INTERNAL VARIBLES "

        Private _interfaceNo As Integer
        ''' <summary>
        ''' Its length is set by maxChannel at construction, and the Channels setter may replace the
        ''' whole array.
        ''' </summary>
        Private _channels As Channel()

#End Region

#Region " PROPERTIES "

        <XmlAttribute(), DefaultValue(0)> _
        Public Property InterfaceNo As Integer
            Get
                Return _interfaceNo
            End Get
            Set(ByVal value As Integer)
                _interfaceNo = value
            End Set
        End Property

        Public Property Channels As Channel()
            Get
                Return _channels
            End Get
            Set(ByVal value As Channel())
                _channels = value
            End Set
        End Property

#End Region

#Region " CONSTRUCTORS "

        ''' <summary>
        ''' 既定値のインスタンスを構築します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' The default instance has zero channels and positive logic.
            Me.New(0, SignalLogics.Positive)
        End Sub

        ''' <summary>
        ''' 最大チャンネル数、信号論理を指定してインスタンスを構築します。
        ''' </summary>
        ''' <param name="maxChannel">最大チャンネル数</param>
        ''' <param name="logic">信号論理</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal maxChannel As Integer, ByVal logic As SignalLogics)
            _interfaceNo = 0

            ' Negative counts are refused. A count of 0 is allowed and gives an empty array, since
            ' Channel(-1) {} has no elements.
            If maxChannel < 0 Then
                Throw New ArgumentException("最大チャンネル数は0以上を指定して下さい。", "maxChannel")
            End If
            ' Upper bound maxChannel - 1: maxChannel 4 gives indices 0 to 3, each filled with its
            ' own Channel built with the given logic.
            _channels = New Channel(maxChannel - 1) {}
            For i As Integer = 0 To _channels.Length - 1
                _channels(i) = New Channel(logic)
            Next
        End Sub

#End Region

#Region " METHODS "

        Public Function GetChannelList(ByVal functionType As IOFunctions) As Channel()
            Dim channelList As New List(Of Channel)
            ' Keeps array order and returns an empty array when no channel has the requested
            ' function.
            For Each channel As Channel In _channels
                If channel.IOFunction = functionType Then
                    channelList.Add(channel)
                End If
            Next
            Return channelList.ToArray
        End Function

        Public Function Clone() As RelayInterface
            Return DirectCast(Me.CloneableClone(), RelayInterface)
        End Function

        Protected Function CloneableClone() As Object
            ' Puts each channel's Clone into a new array of the same length instead of sharing the
            ' array; Channels must not be Nothing here.
            Dim clone As New RelayInterface
            With clone
                .InterfaceNo = Me._interfaceNo
                Dim channels(Me._channels.Length - 1) As Channel
                For i As Integer = 0 To Me._channels.Length - 1
                    channels(i) = Me._channels(i).Clone()
                Next
                .Channels = channels
            End With
            Return clone
        End Function

        Private Function ICloneableClone() As Object Implements System.ICloneable.Clone
            Return Me.CloneableClone()
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Compares by InterfaceNo using Integer.CompareTo. obj must be a RelayInterface,
            ' because DirectCast raises InvalidCastException for any other type.
            Return Me.InterfaceNo.CompareTo(DirectCast(obj, RelayInterface).InterfaceNo)
        End Function

#End Region

    End Class
End Namespace
