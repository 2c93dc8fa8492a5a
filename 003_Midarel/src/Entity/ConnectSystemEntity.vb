' Describes one system connected on a TCC link by link number, number, system name, line name and
' indoor count, and supports copying and ordering. Ordering tests the first four of these values
' in turn. IndoorCount plays no part in comparison.
Namespace Entity

    Public Class ConnectSystemEntity
        Implements ICloneable, IComparable, IComparable(Of ConnectSystemEntity)

#Region "Fields"
        Private _tccLinkNo As Integer
        Private _no As Integer
        Private _systemName As String
        Private _lineName As String
        Private _indoorCount As Integer
#End Region

#Region "Propaties"
        Public Property TccLinkNo() As Integer
            Get
                Return _tccLinkNo
            End Get
            Set(ByVal value As Integer)
                _tccLinkNo = value
            End Set
        End Property

        Public Property No() As Integer
            Get
                Return _no
            End Get
            Set(ByVal value As Integer)
                _no = value
            End Set
        End Property

        Public Property SystemName() As String
            Get
                Return _systemName
            End Get
            Set(ByVal value As String)
                _systemName = value
            End Set
        End Property

        Public Property LineName() As String
            Get
                Return _lineName
            End Get
            Set(ByVal value As String)
                _lineName = value
            End Set
        End Property

        Public Property IndoorCount() As Integer
            Get
                Return _indoorCount
            End Get
            Set(ByVal value As Integer)
                _indoorCount = value
            End Set
        End Property
#End Region

#Region "Constractor"
        ''' <summary>
        ''' Assigns nothing, so SystemName and LineName start as Nothing and the numbers as 0 until
        ''' they are set.
        ''' </summary>
        Public Sub New()
        End Sub
#End Region


#Region "Methodes"
        Public Shadows Function Clone() As ConnectSystemEntity
            Return CType(Me.CloneableClone(), ConnectSystemEntity)
        End Function
#End Region

#Region "ICloneable の実装"
        ''' <summary>
        ''' 現在のインスタンスの複製を作成します。
        ''' </summary>
        ''' <returns>複製されたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Function CloneableClone() As Object Implements System.ICloneable.Clone
            ' Strings are immutable, so copying their references gives the copy independent
            ' values; all five fields are carried over.
            Dim entity As New ConnectSystemEntity()
            entity.TccLinkNo = _tccLinkNo
            entity.No = _no
            entity.SystemName = _systemName
            entity.LineName = _lineName
            entity.IndoorCount = _indoorCount
            Return entity
        End Function
#End Region

#Region "IComparable の実装"
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Any argument that is not a ConnectSystemEntity, including Nothing, is rejected with
            ' ArgumentException.
            If Not TypeOf obj Is ConnectSystemEntity Then
                Throw New ArgumentException("obj")
            End If
            Return Me.CompareTo(CType(obj, ConnectSystemEntity))
        End Function

        Public Function CompareTo(ByVal other As ConnectSystemEntity) _
          As Integer Implements System.IComparable(Of ConnectSystemEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Keys are compared in the order TccLinkNo, No, SystemName, LineName, and each is
            ' consulted only when all earlier ones tie. Example: (1, 2, ...) against (1, 5, ...)
            ' ties on TccLinkNo, then 2 versus 5 gives a negative result and the names are never
            ' read.
            Dim result As Integer = Me.TccLinkNo.CompareTo(other.TccLinkNo)
            If (result <> 0) Then
                Return result
            End If

            result = Me.No.CompareTo(other.No)
            If (result <> 0) Then
                Return result
            End If

            ' String.CompareTo uses the current culture's rules. It throws if Me.SystemName is
            ' Nothing, while a Nothing other.SystemName sorts before any set value. Names must
            ' therefore be set before comparing entities that tie on both numbers.
            result = Me.SystemName.CompareTo(other.SystemName)
            If (result <> 0) Then
                Return result
            End If

            Return Me.LineName.CompareTo(other.LineName)
        End Function
#End Region
    End Class

End Namespace
