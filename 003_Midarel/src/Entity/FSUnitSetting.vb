' Stores one FS unit's settings: number, name, capacity number, actual and equivalent pipe
' lengths, drawing position and branch, plus a height difference kept in memory only.
' XmlSerializer omits members that equal their DefaultValue. On reading, an absent member keeps
' the value the parameterless constructor gave it. CopyFrom transfers every field from another
' instance, Clone returns the base class's shallow copy, and instances order by number, which
' FSUnitSettingCollection uses to issue new numbers.
Imports PSC.Framework
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity

    ''' <summary>
    ''' FS ユニットの設定情報を扱います。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class FSUnitSetting
        Inherits AbstractEntity
        Implements IComparable, IComparable(Of FSUnitSetting)

        ''' <summary>
        ''' Thirteen fields, each repeated in CopyFrom; a field added here but not there would be
        ''' left unchanged by CopyFrom.
        ''' </summary>
        Private _no As Integer
        Private _name As String
        Private _capacityNo As Integer
        Private _actualPipeLength As Double
        Private _equivalentPipeLength As Double
        Private _drawKey As String
        Private _drawParentKey As String
        Private _row As Integer
        Private _column As Integer
        Private _childIndex As Integer
        Private _drawOutdoorUnitNo As Integer
        Private _branch As Integer
        Private _heightDiff As Double

        <DefaultValue(0)> _
        Public Property No() As Integer
            Get
                Return _no
            End Get
            Set(ByVal value As Integer)
                _no = value
            End Set
        End Property

        ''' <summary>
        ''' Paired with the String.Empty the constructor assigns, so an empty name may be left out
        ''' of the XML and still read back as empty.
        ''' </summary>
        <DefaultValue("")> _
        Public Property Name() As String
            Get
                Return Me._name
            End Get
            Set(ByVal value As String)
                Me._name = value
            End Set
        End Property

        <DefaultValue(0)> _
        Public Property CapacityNo() As Integer
            Get
                Return Me._capacityNo
            End Get
            Set(ByVal value As Integer)
                Me._capacityNo = value
            End Set
        End Property

        <DefaultValue(0)> _
        Public Property ActualPipeLength() As Double
            Get
                Return Me._actualPipeLength
            End Get
            Set(ByVal value As Double)
                Me._actualPipeLength = value
            End Set
        End Property

        ''' <summary>
        ''' The constructor does not assign this field, so it starts at the language default of 0,
        ''' the value named here.
        ''' </summary>
        <DefaultValue(0)> _
        Public Property EquivalentPipeLength() As Double
            Get
                Return Me._equivalentPipeLength
            End Get
            Set(ByVal value As Double)
                Me._equivalentPipeLength = value
            End Set
        End Property

        <DefaultValue("")> _
        Public Property DrawKey() As String
            Get
                Return Me._drawKey
            End Get
            Set(ByVal value As String)
                Me._drawKey = value
            End Set
        End Property
        <DefaultValue("")> _
        Public Property DrawParentKey() As String
            Get
                Return Me._drawParentKey
            End Get
            Set(ByVal value As String)
                Me._drawParentKey = value
            End Set
        End Property
        <DefaultValue(0)> _
        Public Property Row() As Integer
            Get
                Return Me._row
            End Get
            Set(ByVal value As Integer)
                Me._row = value
            End Set
        End Property
        <DefaultValue(0)> _
        Public Property Column() As Integer
            Get
                Return Me._column
            End Get
            Set(ByVal value As Integer)
                Me._column = value
            End Set
        End Property
        <DefaultValue(0)> _
        Public Property ChildIndex() As Integer
            Get
                Return Me._childIndex
            End Get
            Set(ByVal value As Integer)
                Me._childIndex = value
            End Set
        End Property
        <DefaultValue(0)> _
        Public Property DrawOutdoorUnitNo() As Integer
            Get
                Return Me._drawOutdoorUnitNo
            End Get
            Set(ByVal value As Integer)
                Me._drawOutdoorUnitNo = value
            End Set
        End Property
        <DefaultValue(0)> _
        Public Property Branch() As Integer
            Get
                Return Me._branch
            End Get
            Set(ByVal value As Integer)
                Me._branch = value
            End Set
        End Property

        ''' <summary>
        ''' Excluded from XML, so after deserialization it is 0, the default for an unassigned
        ''' Double, whatever was saved. CopyFrom still carries it between in-memory instances.
        ''' </summary>
        <XmlIgnore()> _
        Public Property HeightDiff() As Double
            Get
                Return Me._heightDiff
            End Get
            Set(ByVal value As Double)
                Me._heightDiff = value
            End Set
        End Property

        ''' <summary>
        ''' Strings start as String.Empty rather than Nothing, so a new instance's Name, DrawKey and
        ''' DrawParentKey need no Nothing check. Each value assigned here is the one named in the
        ''' matching DefaultValue attribute.
        ''' </summary>
        Public Sub New()
            Me._no = 0
            Me._name = String.Empty
            Me._capacityNo = 0
            Me._actualPipeLength = 0
            Me._drawKey = String.Empty
            Me._drawParentKey = String.Empty
            Me._row = 0
            Me._column = 0
            Me._childIndex = 0
            Me._drawOutdoorUnitNo = 0
            Me._branch = 0
        End Sub

        ''' <summary>
        ''' ソースオブジェクトのプロパティ値をコピーします。
        ''' </summary>
        ''' <param name="source">コピー元となるオブジェクト。</param>
        ''' <remarks></remarks>
        Public Sub CopyFrom(ByVal source As FSUnitSetting)

            ' Field-by-field copy that bypasses the setters, and source must not be Nothing. The
            ' number is copied too, so the target takes on source's identity.
            Me._no = source.No
            Me._name = source.Name
            Me._capacityNo = source.CapacityNo
            Me._actualPipeLength = source.ActualPipeLength
            Me._equivalentPipeLength = source.EquivalentPipeLength
            Me._drawKey = source.DrawKey
            Me._drawParentKey = source.DrawParentKey
            Me._row = source.Row
            Me._column = source.Column
            Me._childIndex = source.ChildIndex
            Me._drawOutdoorUnitNo = source.DrawOutdoorUnitNo
            Me._branch = source.Branch
            Me._heightDiff = source.HeightDiff

        End Sub

        ''' <summary>
        ''' Forwards to CopyFrom; the Obsolete attribute makes each call site raise a compiler
        ''' warning.
        ''' </summary>
        <Obsolete("CopyFrom を使用してください")> _
        Public Sub SetValues(ByVal source As FSUnitSetting)
            Me.CopyFrom(source)
        End Sub

        ''' <summary>
        ''' 現在のインスタンスのシャローコピーを作成します。
        ''' </summary>
        ''' <returns>コピーされたオブジェクト。</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As FSUnitSetting
            ' Cast of the base class's shallow copy. Every field here is a number or a string, so
            ' a member-wise copy shares no mutable object.
            Return CType(MyBase.ShallowClone(), FSUnitSetting)
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Any argument that is not an FSUnitSetting, Nothing included, raises
            ' ArgumentException.
            If Not TypeOf obj Is FSUnitSetting Then
                Throw New ArgumentException("obj")
            End If
            Return Me.CompareTo(CType(obj, FSUnitSetting))
        End Function

        Public Function CompareTo(ByVal other As FSUnitSetting) As Integer Implements System.IComparable(Of FSUnitSetting).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Subtraction gives the ordering sign. Example: No 1004 against 1001 returns 3, so
            ' 1004 sorts later and, if it is the largest, ends last in GetNewUnitNo's sorted copy.
            Return Me.No() - other.No()

        End Function
    End Class

End Namespace
