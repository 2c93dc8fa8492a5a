' Stores numbered names for floors, tenants, areas and monthly report tenants. ZoneNameSetting
' groups them into four separate ZoneNameCollection lists for XML. ZoneNameCollection finds
' entries by No with a linear scan, returns an empty string for a missing name, and lists distinct
' names. ZoneNameEntity holds one number with its name, display and tally settings, and it can
' copy itself and order by No. Lookups return the first entry with a given No, so a duplicate
' number is hidden behind the earlier entry.
Imports System.Collections.Generic
Imports PSC.Framework.Collections

Namespace Entity
    Public Class ZoneNameCollection
        Inherits GenericCollection(Of ZoneNameEntity)

        ''' <summary>
        ''' Scans in collection order and stops at the first match, so it doesn't need the
        ''' collection to be sorted. It returns Nothing when no entry has this number.
        ''' </summary>
        Public Function GetEntity(ByVal no As Integer) As ZoneNameEntity
            For Each entity As ZoneNameEntity In Me
                If entity.No = no Then
                    Return entity
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' A missing number gives String.Empty rather than Nothing, but an entry found with a
        ''' Nothing name still returns Nothing.
        ''' </summary>
        Public Function GetZoneName(ByVal no As Integer) As String
            Dim entity As ZoneNameEntity = GetEntity(no)
            If entity Is Nothing Then
                Return String.Empty
            End If
            Return entity.Name
        End Function

        Public Function GetZoneNames() As String()
            Dim names As New List(Of String)
            Dim entity As ZoneNameEntity
            For Each entity In Me
                ' Keeps each name once, in order of first appearance, with a case-sensitive match;
                ' for example, names A, B, A give {A, B}. A Nothing name is also kept only once,
                ' and an empty collection gives an empty array.
                If Not names.Contains(entity.Name) Then
                    names.Add(entity.Name)
                End If
            Next
            Return names.ToArray()
        End Function
    End Class

    Public Class ZoneNameEntity
        Implements ICloneable, IComparable

        Private _no As Integer
        Private _name As String
        Private _listDisplayValidity As ListDisplays
        Private _monthlyReportTenantNo As Integer
        ''' <summary>
        ''' Both the field initializer and the constructor set Tenant, so each instance starts with
        ''' Tenant whichever constructor is used.
        ''' </summary>
        Private _tallyClassification As TallyClassifications = TallyClassifications.Tenant

        ''' <summary>
        ''' 编号
        ''' </summary>
        <System.Xml.Serialization.XmlAttribute()> _
        Public Property No() As Integer
            Get
                Return _no
            End Get
            Set(ByVal value As Integer)
                _no = value
            End Set
        End Property
        ''' <summary>
        ''' 名称
        ''' </summary>
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property
        ''' <summary>
        ''' 列表显示
        ''' </summary>
        <System.ComponentModel.DefaultValue(1)> _
        Public Property ListDisplayValidity() As ListDisplays
            Get
                Return _listDisplayValidity
            End Get
            Set(ByVal value As ListDisplays)
                _listDisplayValidity = value
            End Set
        End Property
        ''' <summary>
        ''' 月报表住户编号
        ''' </summary>
        <System.ComponentModel.DefaultValue(0)> _
        Public Property MonthlyReportTenantNo() As Integer
            Get
                Return _monthlyReportTenantNo
            End Get
            Set(ByVal value As Integer)
                _monthlyReportTenantNo = value
            End Set
        End Property
        ''' <summary>
        ''' 统计分类
        ''' </summary>
        <System.ComponentModel.DefaultValue(2)> _
        Public Property TallyClassification() As TallyClassifications
            Get
                Return _tallyClassification
            End Get
            Set(ByVal value As TallyClassifications)
                _tallyClassification = value
            End Set
        End Property

        Public Sub New()
            Me.New(0)
        End Sub

        ''' <summary>
        ''' Sets every field explicitly, so a new entity has Display, Tenant, tenant number 0 and an
        ''' empty name rather than Nothing.
        ''' </summary>
        Public Sub New(ByVal no As Integer)
            _no = no
            _name = String.Empty
            _listDisplayValidity = ListDisplays.Display
            _monthlyReportTenantNo = 0
            _tallyClassification = TallyClassifications.Tenant
        End Sub

        ''' <summary>
        ''' Typed wrapper over the ICloneable implementation.
        ''' </summary>
        Public Function Clone() As ZoneNameEntity
            Return CType(CloneableClone(), ZoneNameEntity)
        End Function

        ''' <summary>
        ''' Copies all five fields into a new entity. The Name string is shared, but strings can't
        ''' be changed in place, so the two entities stay independent.
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            Dim entity As New ZoneNameEntity
            With entity
                .No = _no
                .Name = _name
                .ListDisplayValidity = _listDisplayValidity
                .MonthlyReportTenantNo = _monthlyReportTenantNo
                .TallyClassification = _tallyClassification
            End With
            Return entity
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Any value that isn't a ZoneNameEntity, including Nothing, compares as equal instead
            ' of throwing.
            If Not TypeOf obj Is ZoneNameEntity Then
                Return 0
            End If
            Dim entity As ZoneNameEntity = CType(obj, ZoneNameEntity)
            ' Orders by No ascending: 3 against 7 gives -4, so 3 sorts first. For numbers far
            ' apart, such as Integer.MinValue against 1, the subtraction overflows.
            Return No - entity.No
        End Function
    End Class

    Public Class ZoneNameSetting
        ''' <summary>
        ''' 楼层名称
        ''' </summary>
        <System.Xml.Serialization.XmlArray("FloorNames")> _
        <System.Xml.Serialization.XmlArrayItem("FloorName", GetType(ZoneNameEntity))> _
        Public Property FloorNames() As ZoneNameCollection
            Get
                Return m_FloorNames
            End Get
            Set(ByVal value As ZoneNameCollection)
                m_FloorNames = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as an empty list. XmlArray and XmlArrayItem make it serialize as a FloorNames
        ''' element holding FloorName items. Replacing it through the setter leaves any caller that
        ''' still holds the old list working on that old list.
        ''' </summary>
        Private m_FloorNames As New ZoneNameCollection
        ''' <summary>
        ''' 住户名称
        ''' </summary>
        <System.Xml.Serialization.XmlArray("TenantNames")> _
        <System.Xml.Serialization.XmlArrayItem("TenantName", GetType(ZoneNameEntity))> _
        Public Property TenantNames() As ZoneNameCollection
            Get
                Return m_TenantNames
            End Get
            Set(ByVal value As ZoneNameCollection)
                m_TenantNames = value
            End Set
        End Property
        ''' <summary>
        ''' Serialized as TenantNames with TenantName items, and kept separate from the floor list,
        ''' so the same No can appear in both.
        ''' </summary>
        Private m_TenantNames As New ZoneNameCollection
        ''' <summary>
        ''' 区域名称
        ''' </summary>
        <System.Xml.Serialization.XmlArray("AreaNames")> _
        <System.Xml.Serialization.XmlArrayItem("AreaName", GetType(ZoneNameEntity))> _
        Public Property AreaNames() As ZoneNameCollection
            Get
                Return m_AreaNames
            End Get
            Set(ByVal value As ZoneNameCollection)
                m_AreaNames = value
            End Set
        End Property
        ''' <summary>
        ''' Serialized as AreaNames with AreaName items, and starts empty like the other lists.
        ''' </summary>
        Private m_AreaNames As New ZoneNameCollection
        ''' <summary>
        ''' 月报表住户设置
        ''' </summary>
        <System.Xml.Serialization.XmlArray("MonthlyReportTenants")> _
        <System.Xml.Serialization.XmlArrayItem("MonthlyReportTenant", GetType(ZoneNameEntity))> _
        Public Property MonthlyReportTenants() As ZoneNameCollection
            Get
                Return m_MonthlyReportTenantSettings
            End Get
            Set(ByVal value As ZoneNameCollection)
                m_MonthlyReportTenantSettings = value
            End Set
        End Property
        ''' <summary>
        ''' Uses the same ZoneNameEntity type as the other lists, so each entry also carries
        ''' MonthlyReportTenantNo and TallyClassification.
        ''' </summary>
        Private m_MonthlyReportTenantSettings As New ZoneNameCollection
    End Class
End Namespace
