' Stores one DUMMY unit's data: its number and name, branch and capacity settings, drawing
' position (keys, row, column, child index, parent outdoor unit) and actual and equivalent pipe
' lengths. CopyFrom overwrites every field from another instance, including the number. Clone
' returns the base class's shallow copy. Instances order by number, which DummyCollection uses to
' issue new numbers.
Imports PSC.Framework

Namespace Entity

    Public Class DummyEntity
        Inherits AbstractEntity
        Implements IComparable, IComparable(Of DummyEntity)

        ' メンバー
        Private _branch As Integer
        ''' <summary>
        ''' All thirteen fields are listed again in CopyFrom, so a field added here must be added
        ''' there too or CopyFrom will leave it unchanged.
        ''' </summary>
        Private _capacityAuto As Boolean
        Private _capacityNo As Integer
        Private _no As Integer
        Private _name As String
        Private _drawKey As String
        Private _drawOutdoorUnitNo As Integer
        Private _drawParentKey As String
        Private _column As Integer
        Private _row As Integer
        Private _childIndex As Integer
        Private _actualPipeLength As Double
        Private _equivalentPipeLength As Double

        ''' <summary>
        ''' Assigns nothing, so numbers start at 0, CapacityAuto at False, and the three strings at
        ''' Nothing rather than String.Empty.
        ''' </summary>
        Public Sub New()

        End Sub

        ' プロパティ
        Public Property Branch() As Integer
            Get
                Return Me._branch
            End Get
            Set(ByVal value As Integer)
                Me._branch = value
            End Set
        End Property

        Public Property CapacityAuto() As Boolean
            Get
                Return Me._capacityAuto
            End Get
            Set(ByVal value As Boolean)
                Me._capacityAuto = value
            End Set
        End Property

        Public Property CapacityNo() As Integer
            Get
                Return Me._capacityNo
            End Get
            Set(ByVal value As Integer)
                Me._capacityNo = value
            End Set
        End Property

        ''' <summary>
        ''' 同じ列内での画面上下方向の位置 (DrawParentKey 内における位置) を取得または設定します。
        ''' </summary>
        ''' <value>0 から始まる整数値</value>
        ''' <returns>0 から始まる整数値</returns>
        ''' <remarks></remarks>
        Public Property ChildIndex() As Integer
            Get
                Return _childIndex
            End Get
            Set(ByVal value As Integer)
                ' No range check is made; a negative value is stored as given, although the
                ' documented range starts at 0.
                _childIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Unit の列を取得または設定します。
        ''' </summary>
        ''' <value>Unit の列を表す整数値。</value>
        ''' <returns>Unit の列を表す整数値。</returns>
        ''' <remarks></remarks>
        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal value As Integer)
                _column = value
            End Set
        End Property
        Public Property DrawKey() As String
            Get
                Return _drawKey
            End Get
            Set(ByVal value As String)
                _drawKey = value
            End Set
        End Property
        ''' <summary>
        ''' このユニットの描画上の親室外機の番号を取得または設定します。
        ''' </summary>
        ''' <value>この機器の上位階層にある室外機の番号。</value>
        ''' <returns>この機器の上位階層にある室外機の番号。</returns>
        ''' <remarks></remarks>
        Public Property DrawOutdoorUnitNo() As Integer
            Get
                Return _drawOutdoorUnitNo
            End Get
            Set(ByVal value As Integer)
                _drawOutdoorUnitNo = value
            End Set
        End Property

        ''' <summary>
        ''' ユニットの所属する枝線の番号を取得または設定します。
        ''' </summary>
        ''' <value>ユニットの所属する枝線を特定するための文字列。</value>
        ''' <returns>ユニットの所属する枝線を特定するための文字列。</returns>
        ''' <remarks></remarks>
        Public Property DrawParentKey() As String
            Get
                Return _drawParentKey
            End Get
            Set(ByVal value As String)
                _drawParentKey = value
            End Set
        End Property
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property
        ''' <summary>
        ''' The identity used by CompareTo, GetDummy and RemoveNo. DummyCollection.GetNewUnitNo
        ''' issues it as one past the current largest.
        ''' </summary>
        Public Property No() As Integer
            Get
                Return _no
            End Get
            Set(ByVal value As Integer)
                _no = value
            End Set
        End Property
        Public Property ActualPipeLength() As Double
            Get
                Return Me._actualPipeLength
            End Get
            Set(ByVal value As Double)
                Me._actualPipeLength = value
            End Set
        End Property

        Public Property EquivalentPipeLength() As Double
            Get
                Return Me._equivalentPipeLength
            End Get
            Set(ByVal value As Double)
                Me._equivalentPipeLength = value
            End Set
        End Property

        ''' <summary>
        ''' Unit の行を取得または設定します。
        ''' </summary>
        ''' <value>Unit の行を表す整数値。</value>
        ''' <returns>Unit の行を表す整数値。</returns>
        ''' <remarks></remarks>
        Public Property Row() As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                _row = value
            End Set
        End Property

        ' メソッド
        ''' <summary>
        ''' ソースオブジェクトのプロパティ値をコピーします。
        ''' </summary>
        ''' <param name="source">コピー元となるオブジェクト。</param>
        ''' <remarks></remarks>
        Public Sub CopyFrom(ByVal source As DummyEntity)

            ' Copies field by field, bypassing the setters, and source must not be Nothing.
            ' Because the number is copied too, the target takes on source's identity, and two
            ' entries in one collection can end up sharing a number.
            Me._branch = source.Branch
            Me._capacityAuto = source.CapacityAuto
            Me._capacityNo = source.CapacityNo
            Me._no = source.No
            Me._name = source.Name
            Me._drawKey = source.DrawKey
            Me._drawOutdoorUnitNo = source.DrawOutdoorUnitNo
            Me._drawParentKey = source.DrawParentKey
            Me._column = source.Column
            Me._row = source.Row
            Me._childIndex = source.ChildIndex
            Me._actualPipeLength = source.ActualPipeLength
            Me._equivalentPipeLength = source.EquivalentPipeLength

        End Sub

        ''' <summary>
        ''' Kept only as a forwarder to CopyFrom; the Obsolete attribute makes the compiler warn at
        ''' each call.
        ''' </summary>
        <Obsolete("CopyFrom を使用してください")> _
        Public Sub SetValues(ByVal source As DummyEntity)
            Me.CopyFrom(source)
        End Sub

#Region "IComparable の実装"
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Anything that is not a DummyEntity, Nothing included, raises ArgumentException.
            If Not TypeOf obj Is DummyEntity Then
                Throw New ArgumentException("obj")
            End If
            Return Me.CompareTo(CType(obj, DummyEntity))
        End Function

        Public Function CompareTo(ByVal other As DummyEntity) As Integer Implements System.IComparable(Of DummyEntity).CompareTo
            ' Nothing is rejected here before its No would be read.
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Subtraction yields the ordering sign. Example: No 100003 against 100001 returns 2,
            ' so 100003 sorts later and ends last in GetNewUnitNo's sorted copy.
            Return Me.No() - other.No()

        End Function
#End Region

#Region "ICloneable の実装"
        ''' <summary>
        ''' 現在のインスタンスのシャローコピーを作成します。
        ''' </summary>
        ''' <returns>コピーされたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As DummyEntity
            ' The base class's shallow copy is cast back to DummyEntity. All fields declared here
            ' are numbers, Booleans or strings, so a member-wise copy leaves no mutable object
            ' shared between source and copy.
            Return CType(MyBase.ShallowClone(), DummyEntity)
        End Function
#End Region

    End Class

End Namespace
