' Abstract base for every node of a zone tree. It holds the name, demand number, subtotal zone
' level and tally classification that every node carries. Add, Remove and RemoveAll do nothing
' here, so calls on a node that does not override them are silently ignored. Each subclass must
' supply Enumerate to fill a TreeNode and CloneableClone to copy itself. Clone wraps
' CloneableClone, which also serves as ICloneable.Clone, so callers get a typed ZoneComponent.
Imports System.Windows.Forms

Namespace Entity
''' <summary>
''' エレメント
''' </summary>
<Serializable()> _
Public MustInherit Class ZoneComponent
    Implements ICloneable

#Region " コンストラクタ "
    
    Public Sub New(ByVal name As String)
        _name = name
    End Sub
    
#End Region

#Region " メンバー変数 "

    ''' <summary>
    ''' These initial values (0, 3, Tenant) match the DefaultValue attributes on the properties
    ''' below, which designers and serializers compare against to decide whether a value differs
    ''' from its default.
    ''' </summary>
    Protected _name As String = String.Empty
    Protected _demandNo As Int32 = 0
    Protected _subTotalZoneLevel As Int32 = 3
    Protected _tallyClassification As TallyClassifications = TallyClassifications.Tenant

#End Region

#Region " プロパティ "
    
    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(0)> _
    Public Property DemandNo() As Int32
        Get
            Return _demandNo
        End Get
        Set(ByVal value As Int32)
            _demandNo = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(3)> _
    Public Property SubTotalZoneLevel() As Int32
        Get
            Return _subTotalZoneLevel
        End Get
        Set(ByVal value As Int32)
            _subTotalZoneLevel = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(TallyClassifications.Tenant)> _
    Public Property TallyClassification() As TallyClassifications
        Get
            Return _tallyClassification
        End Get
        Set(ByVal value As TallyClassifications)
            _tallyClassification = value
        End Set
    End Property

#End Region

#Region " メソッド "

    Public Overridable Sub Add(ByVal component As ZoneComponent)

    End Sub

    Public Overridable Sub Remove(ByVal component As ZoneComponent)

    End Sub

    Public Overridable Sub RemoveAll()

    End Sub

    Public MustOverride Overloads Sub Enumerate(ByVal node As TreeNode)

    Public Function Clone() As ZoneComponent
        Return CType(CloneableClone(), ZoneComponent)
    End Function

#End Region

#Region " ICloneable メンバ "

    Protected MustOverride Function CloneableClone() As Object Implements System.ICloneable.Clone

#End Region

End Class
End Namespace
