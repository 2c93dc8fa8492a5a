' Identifies a demand alarm setting by server, interface and channel numbers and carries an alarm
' value, all serialized as XML attributes. The three numbers form the key: ordering, equality and
' hashing all use them and ignore DemandAlarm. Two entries with the same key but different alarm
' values therefore count as equal. Cloning copies all four values into a new entity.
Imports PSC.Framework.Collections
Imports PSC.Framework.ComponentModel
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity

    ''' <summary>
    ''' デマンドアラームを表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DemandAlarmEntity
        Implements ICloneable, IComparable, IComparable(Of DemandAlarmEntity), IEquatable(Of DemandAlarmEntity)

#Region "Fields"
        Private _serverNo As Integer
        Private _interfaceNo As Integer
        Private _channelNo As Integer
        Private _demandAlarm As Integer
#End Region

#Region "Properties"
        <XmlAttribute()> _
           Public Property ServerNo() As Integer
            Get
                Return Me._serverNo
            End Get
            Set(ByVal value As Integer)
                Me._serverNo = value
            End Set
        End Property

        <XmlAttribute()> _
        Public Property InterfaceNo() As Integer
            Get
                Return Me._interfaceNo
            End Get
            Set(ByVal value As Integer)
                Me._interfaceNo = value
            End Set
        End Property

        <XmlAttribute()> _
        Public Property ChannelNo() As Integer
            Get
                Return Me._channelNo
            End Get
            Set(ByVal value As Integer)
                Me._channelNo = value
            End Set
        End Property

        ''' <summary>
        ''' The -1 here matches what the constructor assigns, so leaving the attribute out and
        ''' reading it back yields the same value.
        ''' </summary>
        <XmlAttribute(), DefaultValue(-1)> _
        Public Property DemandAlarm() As Integer
            Get
                Return Me._demandAlarm
            End Get
            Set(ByVal value As Integer)
                Me._demandAlarm = value
            End Set
        End Property

#End Region

#Region "Constractors"
        Public Sub New()
            Me._serverNo = 0
            Me._interfaceNo = 0
            Me._channelNo = 0
            Me._demandAlarm = -1
        End Sub
#End Region

#Region "Methodes"
        ''' <summary>
        ''' オブジェクトのクローンを作成します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As DemandAlarmEntity
            Return CType(Me.CloneableClone(), DemandAlarmEntity)
        End Function

        ''' <summary>
        ''' Protected, so outside code reaches it only through ICloneable, with the typed Clone
        ''' above wrapping it.
        ''' </summary>
        Protected Function CloneableClone() As Object Implements System.ICloneable.Clone
            Dim clone As New DemandAlarmEntity()
            With clone
                .ServerNo = Me._serverNo
                .InterfaceNo = Me._interfaceNo
                .ChannelNo = Me._channelNo
                .DemandAlarm = Me._demandAlarm
            End With
            Return clone
        End Function

#End Region

#Region "IComparable の実装"
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If Not TypeOf obj Is DemandAlarmEntity Then
                Throw New ArgumentException("obj")
            End If
            Return Me.CompareTo(CType(obj, DemandAlarmEntity))
        End Function

        Public Function CompareTo(ByVal other As DemandAlarmEntity) As Integer Implements System.IComparable(Of DemandAlarmEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Compared in the order ServerNo, InterfaceNo, ChannelNo, each only when the earlier
            ' ones tie. Example: (1, 2, 5) against (1, 3, 0) is decided by 2 versus 3 and comes
            ' first.
            Dim result As Integer = Me.ServerNo.CompareTo(other.ServerNo)
            If (result <> 0) Then
                Return result
            End If

            result = Me.InterfaceNo.CompareTo(other.InterfaceNo)
            If (result <> 0) Then
                Return result
            End If
            Return Me.ChannelNo.CompareTo(other.ChannelNo)

        End Function

#End Region

#Region "IEquatable(Of DemandAlarmEntity)の実装"
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Nothing and objects of other types are unequal, since a TypeOf test on Nothing is
            ' False.
            If TypeOf obj Is DemandAlarmEntity = False Then Return False
            Return Me.Equals(CType(obj, DemandAlarmEntity))
        End Function

        Public Overloads Function Equals(ByVal other As DemandAlarmEntity) As Boolean Implements System.IEquatable(Of DemandAlarmEntity).Equals
            If other Is Nothing Then Return False
            ' Uses the same three keys as CompareTo, so Equals returning True and CompareTo
            ' returning 0 coincide.
            If Me.ServerNo.Equals(other.ServerNo) = True Then
                If Me.InterfaceNo.Equals(other.InterfaceNo) = True Then
                    If Me.ChannelNo.Equals(other.ChannelNo) = True Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Int32.GetHashCode returns the integer itself, so the hash is the XOR of the three
            ' numbers and equal keys always hash alike. Example: (1, 2, 3) gives 1 Xor 2 Xor 3 =
            ' 0, the same hash as (0, 0, 0). That is allowed, since Equals still tells them apart.
            Return Me.ServerNo.GetHashCode() Xor Me.InterfaceNo.GetHashCode() Xor Me.ChannelNo.GetHashCode()
        End Function

#End Region
    End Class

End Namespace
