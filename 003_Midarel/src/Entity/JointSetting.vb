' Describes one joint as a flat record: a serial number, name, capacity number, actual and
' equivalent pipe lengths, drawing keys, grid position, and branch and pipe numbers. The serial
' number No is the identity used elsewhere: CompareTo orders by it, and JointSettingCollection
' looks items up, removes them and hands out new numbers by it. CopyFrom overwrites every field
' declared here from another instance, SetValues is an obsolete alias for it, and Clone returns
' the inherited ShallowClone result. Only Pipe is marked XmlIgnore, so it is the one property
' XmlSerializer skips.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports PSC.Framework

Namespace Entity
    Public Class JointSetting
        Inherits AbstractEntity
        Implements IComparable, IComparable(Of JointSetting)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Serial number and sort key. JointSettingCollection.GetNewUnitNo hands out 10000 for an
        ''' empty collection and otherwise the highest No plus one. Nothing in this class stops two
        ''' items sharing a No.
        ''' </summary>
        Private _no As Integer

        ''' <summary>
        '''     通し番号を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     通し番号
        ''' </value>
        ''' <returns>
        '''     通し番号
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property No() As Integer
            Get
                Return _no
            End Get
            Set(ByVal value As Integer)
                _no = value
            End Set
        End Property

        Private _name As String = String.Empty
        ''' <summary>
        '''     名称を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     名称
        ''' </value>
        ''' <returns>
        '''     名称
        ''' </returns>
        <DefaultValueAttribute("")> _
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' Any Integer is accepted; 0 is both the field's start value and its DefaultValue.
        ''' </summary>
        Private _capacityNo As Integer
        ''' <summary>
        '''     容量番号を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     容量番号
        ''' </value>
        ''' <returns>
        '''     容量番号
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property CapacityNo() As Integer
            Get
                Return _capacityNo
            End Get
            Set(ByVal value As Integer)
                _capacityNo = value
            End Set
        End Property

        ''' <summary>
        ''' The actual and equivalent lengths are separate Doubles with no link between them, so
        ''' setting one never changes the other.
        ''' </summary>
        Private _actualPipeLength As Double
        ''' <summary>
        '''     実長を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     実長
        ''' </value>
        ''' <returns>
        '''     実長
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property ActualPipeLength() As Double
            Get
                Return _actualPipeLength
            End Get
            Set(ByVal value As Double)
                _actualPipeLength = value
            End Set
        End Property

        Private _equivalentPipeLength As Double
        ''' <summary>
        '''     相当長を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     相当長
        ''' </value>
        ''' <returns>
        '''     相当長
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property EquivalentPipeLength() As Double
            Get
                Return _equivalentPipeLength
            End Get
            Set(ByVal value As Double)
                _equivalentPipeLength = value
            End Set
        End Property

        ''' <summary>
        ''' DrawKey and DrawParentKey both start as empty strings, matching their DefaultValue. No
        ''' check here ties a parent key to another item's DrawKey.
        ''' </summary>
        Private _drawKey As String = String.Empty
        ''' <summary>
        '''     作図Keyを取得または設定します。
        ''' </summary>
        ''' <value>
        '''     作図Key
        ''' </value>
        ''' <returns>
        '''     作図Key
        ''' </returns>
        <DefaultValueAttribute("")> _
        Public Property DrawKey() As String
            Get
                Return _drawKey
            End Get
            Set(ByVal value As String)
                _drawKey = value
            End Set
        End Property

        Private _drawParentKey As String = String.Empty
        ''' <summary>
        '''     作図親Keyを取得または設定します。
        ''' </summary>
        ''' <value>
        '''     作図親Key
        ''' </value>
        ''' <returns>
        '''     作図親Key
        ''' </returns>
        <DefaultValueAttribute("")> _
        Public Property DrawParentKey() As String
            Get
                Return _drawParentKey
            End Get
            Set(ByVal value As String)
                _drawParentKey = value
            End Set
        End Property

        ''' <summary>
        ''' Row and Column accept any Integer, negatives included, and both start at 0.
        ''' </summary>
        Private _row As Integer
        ''' <summary>
        '''     行を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     行
        ''' </value>
        ''' <returns>
        '''     行
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property Row() As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                _row = value
            End Set
        End Property

        Private _column As Integer
        ''' <summary>
        '''     列を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     列
        ''' </value>
        ''' <returns>
        '''     列
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal value As Integer)
                _column = value
            End Set
        End Property

        Private _childIndex As Integer
        ''' <summary>
        '''     子Indexを取得または設定します。
        ''' </summary>
        ''' <value>
        '''     子Index
        ''' </value>
        ''' <returns>
        '''     子Index
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property ChildIndex() As Integer
            Get
                Return _childIndex
            End Get
            Set(ByVal value As Integer)
                _childIndex = value
            End Set
        End Property

        Private _drawOutdoorUnitNo As Integer
        ''' <summary>
        '''     作図音源を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     作図音源
        ''' </value>
        ''' <returns>
        '''     作図音源
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property DrawOutdoorUnitNo() As Integer
            Get
                Return _drawOutdoorUnitNo
            End Get
            Set(ByVal value As Integer)
                _drawOutdoorUnitNo = value
            End Set
        End Property

        Private _branch As Integer
        ''' <summary>
        '''     枝番号を取得または設定します。
        ''' </summary>
        ''' <value>
        '''     枝番号
        ''' </value>
        ''' <returns>
        '''     枝番号
        ''' </returns>
        <DefaultValueAttribute(0)> _
        Public Property Branch() As Integer
            Get
                Return _branch
            End Get
            Set(ByVal value As Integer)
                _branch = value
            End Set
        End Property

        ''' <summary>
        ''' Because of XmlIgnore, a value set here does not survive an XML round trip and comes back
        ''' as 0. CopyFrom still copies it between live objects.
        ''' </summary>
        Private _pipe As Integer
        <XmlIgnore()> _
        Public Property Pipe() As Integer
            Get
                Return _pipe
            End Get
            Set(ByVal value As Integer)
                _pipe = value
            End Set
        End Property

        ''' <summary>
        '''     値をコピーします。
        ''' </summary>
        ''' <param name="source">コピー元</param>
        Public Sub CopyFrom(ByVal source As JointSetting)
            ' Reads through the source's properties but writes this object's fields directly, so
            ' no setter runs on this side. A Nothing source throws NullReferenceException at the
            ' first read. Copies all 13 fields declared in this class; a field added later must be
            ' added here as well, or CopyFrom will leave it unchanged.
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
            Me._pipe = source.Pipe
        End Sub

        ''' <summary>
        ''' Forwards to CopyFrom unchanged. The Obsolete attribute makes each call site draw a
        ''' compiler warning pointing to CopyFrom.
        ''' </summary>
        <Obsolete("CopyFrom を使用してください")> _
        Public Sub SetValues(ByVal source As JointSetting)
            Me.CopyFrom(source)
        End Sub

        ''' <summary>
        ''' Shadows the base Clone so the result is typed. The copy comes from
        ''' AbstractEntity.ShallowClone, not from CopyFrom.
        ''' </summary>
        Public Shadows Function Clone() As JointSetting
            Return DirectCast(Me.ShallowClone(), JointSetting)
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            ' TypeOf ... Is is False for Nothing as well as for other types, so both cases throw
            ' ArgumentException rather than ArgumentNullException.
            If TypeOf obj Is JointSetting Then
                Return Me.CompareTo(DirectCast(obj, JointSetting))
            Else
                Throw New ArgumentException("obj")
            End If

        End Function

        Public Function CompareTo(ByVal other As JointSetting) As Integer Implements System.IComparable(Of JointSetting).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Positive when this No is larger. For example, No 10003 compared with 10001 gives 2,
            ' so this item sorts after the other. Equal numbers give 0 whatever the other fields
            ' hold.
            Return Me.No - other.No

        End Function
    End Class
End Namespace
