' Represents one controller by number and name together with the systems connected to it. It
' answers whether a given outdoor unit number or line name is among those systems. Comparison uses
' the number alone, which is what the collection's binary search relies on. Cloning copies the
' connected-system list item by item, so editing the copy's list leaves the original untouched.
Imports System.Xml.Serialization
Namespace Entity

    Public Class ControllerSettingEntity
        Implements ICloneable, IComparable, IComparable(Of ControllerSettingEntity)

#Region "Fields"
        Private _no As Integer
        Private _name As String
        Private _connectSystemCollection As ConnectSystemColletion
#End Region

#Region "Propaties"
        Public Property No() As Integer
            Get
                Return Me._no
            End Get
            Set(ByVal value As Integer)
                Me._no = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set(ByVal value As String)
                Me._name = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as a ConnectSystemCollection element holding one ConnectSystem element per
        ''' entry.
        ''' </summary>
        <XmlArray("ConnectSystemCollection"), XmlArrayItem("ConnectSystem", GetType(ConnectSystemEntity))> _
        Public Property ConnectSystemCollection() As ConnectSystemColletion
            Get
                Return Me._connectSystemCollection
            End Get
            Set(ByVal value As ConnectSystemColletion)
                Me._connectSystemCollection = value
            End Set
        End Property

        ''' <summary>
        ''' 指定した室外機がTCCに接続されているかを表します。
        ''' </summary>
        ''' <param name="outdoorNo">室外機番号</param>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Default Public ReadOnly Property IsConnected(ByVal outdoorNo As Integer) As Boolean
            Get
                ' Linear scan over the connected systems, matching on ConnectSystemEntity.No and
                ' stopping at the first hit. It expects the collection not to be Nothing, which
                ' the constructor ensures unless the setter replaced it. Being a default property,
                ' it can be read as entity(3).
                For Each connectSystem As ConnectSystemEntity In Me._connectSystemCollection
                    If connectSystem.No = outdoorNo Then Return True
                Next
                Return False
            End Get
        End Property
        ''' <summary>
        ''' 指定したシステムがTCCに接続されているかを表します。
        ''' </summary>
        ''' <param name="systemName">システム名</param>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Default Public ReadOnly Property IsConnected(ByVal systemName As String) As Boolean
            Get
                For Each connectSystem As ConnectSystemEntity In Me._connectSystemCollection
                    ' Matches on LineName rather than SystemName, with ordinal, case-sensitive
                    ' String.Equals, so "A" and "a" do not match.
                    If connectSystem.LineName.Equals(systemName) Then Return True
                Next
                Return False
            End Get
        End Property
#End Region

#Region "Constractor"
        ''' <summary>
        ''' クラス ControllerSettingEntity の新しいインスタンスを生成します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Number 0 with an empty name and an empty connected-system list; XmlSerializer needs
            ' this parameterless form.
            Me.New(0)
        End Sub

        ''' <summary>
        ''' クラス ControllerSettingEntity の新しいインスタンスを生成します。
        ''' 
        ''' </summary>
        ''' <param name="no">コントローラ番号（ノード番号)</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal no As Integer)
            _name = String.Empty
            ' Creating the list here lets IsConnected iterate without a Nothing check.
            _connectSystemCollection = New ConnectSystemColletion()

            Me._no = no
            Me._name = String.Empty

        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' オブジェクトのクローンを作成します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As ControllerSettingEntity
            Return CType(CloneableClone(), ControllerSettingEntity)
        End Function
#End Region

#Region "ICloneable の実装"
        Public Function CloneableClone() As Object Implements System.ICloneable.Clone
            Dim clone = New ControllerSettingEntity()
            With clone
                .No = Me._no
                .Name = Me._name
                ' ConnectSystemColletion.Clone copies each connected system, so the clone's list
                ' is independent of this one.
                .ConnectSystemCollection = Me._connectSystemCollection.Clone
            End With
            Return clone
        End Function
#End Region

#Region "IComparable の実装"
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If Not TypeOf obj Is ControllerSettingEntity Then
                Throw New ArgumentException("obj")
            End If
            Return Me.CompareTo(CType(obj, ControllerSettingEntity))
        End Function

        ''' <summary>
        ''' Orders by No only, so two settings with the same number but different names or systems
        ''' compare as 0. Example: No 2 against No 7 gives a negative result.
        ''' </summary>
        Public Function CompareTo(ByVal other As ControllerSettingEntity) As Integer Implements System.IComparable(Of ControllerSettingEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            Return Me.No.CompareTo(other.No)

        End Function

#End Region
    End Class

End Namespace
