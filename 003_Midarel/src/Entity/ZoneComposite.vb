' Builds a tree of zones whose leaves are indoor units, and answers queries over it by walking the
' tree depth-first. Most public queries start a private recursive overload at Me and pass one
' result list through every level. Units are matched on their Server, InterfaceNo and LineAddress
' fields, and often also on FileWrite being Allowed. SetOutdoorUnitNo and SetOutdoorLocalSerialNo
' combine this tree with an OutdoorSettingCollection and write derived numbers back onto each
' indoor unit. Cloning copies the whole subtree recursively.
Imports System.Windows.Forms

Namespace Entity
''' <summary>
''' 複合エレメント
''' </summary>
Public Class ZoneComposite
    Inherits ZoneComponent

#Region " コンストラクタ "

    ''' <summary>
    ''' A zone created without a name gets "New Node".
    ''' </summary>
    Public Sub New()
        Me.New("New Node")
    End Sub

    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

#End Region

#Region " メンバー変数 "
   
    ''' <summary>
    ''' Returned directly by Children, so callers that change the list change this zone's contents.
    ''' </summary>
    Private _children As New List(Of ZoneComponent)

#End Region

#Region " プロパティ "

    Public ReadOnly Property Children() As List(Of ZoneComponent)
        Get
            Return _children
        End Get
    End Property

#End Region

#Region " メソッド "

    Public Overrides Sub Add(ByVal component As ZoneComponent)
        _children.Add(component)
    End Sub

    Public Overrides Sub Remove(ByVal component As ZoneComponent)
        _children.Remove(component)
    End Sub

    Public Overrides Sub RemoveAll()
        _children.Clear()
    End Sub

    ''' <summary>
    ''' Level 0 removes the zones directly under this one. Level 1 removes the zones one step
    ''' further down, and so on. Indoor units at any level are never removed by this method.
    ''' </summary>
    Public Sub RemoveLevel(ByVal level As Integer)
        RemoveLevel(level, 0, Me)
    End Sub

    Private Sub RemoveLevel(ByVal targetLevel As Integer, ByVal nowLevel As Integer, ByVal composite As ZoneComposite)
        ' Matches are gathered first and removed afterwards, because removing from Children inside
        ' the For Each over it would make the enumerator throw.
        Dim list As New List(Of ZoneComponent)
        Dim o As ZoneComponent
        For Each o In composite.Children
            If Not (TypeOf (o) Is ZoneComposite) Then Continue For
            Dim target As ZoneComposite = CType(o, ZoneComposite)
            If targetLevel = nowLevel Then
                list.Add(target)
            Else
                ' Recursion stops at the target depth, so zones below a removed zone go with it.
                RemoveLevel(targetLevel, nowLevel + 1, target)
            End If
        Next

        Dim e As ZoneComponent
        For Each e In list
            composite.Remove(e)
        Next
    End Sub

#End Region

#Region " メソッド "

    ''' <summary>
    ''' Only zones become tree nodes, so indoor units never appear in the TreeView. Each node's Tag
    ''' holds its zone, so a selected node leads back to the object.
    ''' </summary>
    Public Overloads Overrides Sub Enumerate(ByVal node As TreeNode)
        node.Tag = Me
        node.Text = Me.Name

        Dim component As Midarel.Entity.ZoneComponent
        For Each component In Me.Children
            If Not TypeOf component Is ZoneComposite Then Continue For

            Dim child As New TreeNode
            node.Nodes.Add(child)

            Dim composite As ZoneComposite = CType(component, ZoneComposite)
            composite.Enumerate(child)
        Next
    End Sub

    ''' <summary>
    ''' 外機の接続している室内機のコレクション
    ''' </summary>
    Public Function GetConnectedIndoorList(ByVal outdoor As OutdoorSetting, ByVal isParentOnly As Boolean) As List(Of IndoorSetting)
        ' Collects, from the whole subtree, the indoor units on the same line as the given outdoor
        ' unit: same Server, InterfaceNo and LineAddress, with FileWrite Allowed.
        Return GetConnectedIndoorList(outdoor, Me, New List(Of IndoorSetting), isParentOnly)
    End Function

    Private Function GetConnectedIndoorList(ByVal outdoor As OutdoorSetting, ByVal composite As ZoneComposite, ByVal list As List(Of IndoorSetting), ByVal isParentOnly As Boolean) As List(Of IndoorSetting)
        Dim o As ZoneComponent
        For Each o In composite.Children
            If TypeOf o Is ZoneComposite Then
                list = GetConnectedIndoorList(outdoor, CType(o, ZoneComposite), list, isParentOnly)
            Else
                Dim indoor As IndoorSetting = CType(o, IndoorSetting)
                ' With isParentOnly set, indoor units that are not parents are skipped before any
                ' line test.
                If isParentOnly AndAlso Not indoor.IsParent Then Continue For
                If indoor.Server = outdoor.Server AndAlso indoor.InterfaceNo = outdoor.InterfaceNo AndAlso indoor.LineAddress = outdoor.LineAddress AndAlso indoor.FileWrite = Permissions.Allowed Then
                    ' For a custom outdoor unit, the indoor unit must also have a ModelID equal to
                    ' the outdoor unit's IndoorSerialNo; otherwise the line match alone is enough.
                    If Not outdoor.IsCustom OrElse outdoor.IndoorSerialNo = indoor.ModelID Then
                        list.Add(CType(o, IndoorSetting))
                    End If
                End If
            End If
        Next
        Return list
    End Function
#End Region

#Region " プロパティ "

    ''' <summary>
    ''' Returns the backslash-joined names from this zone down to the zone that directly holds item,
    ''' or an empty string if item is not in the subtree. For example, root "B" holding zone "1F",
    ''' which holds the item, gives "B\1F". The item's own name is not included.
    ''' </summary>
    Public Function GetFullPath(ByVal item As ZoneComponent) As String
        Return GetFullPath(item, Me)
    End Function

    Private Function GetFullPath(ByVal item As ZoneComponent, ByVal composite As ZoneComposite) As String
        If composite.Children.Contains(item) Then
            Return Me.Name
        End If

        Dim o As ZoneComponent
        For Each o In composite.Children
            If TypeOf o Is ZoneComposite Then
                Dim child As ZoneComposite = CType(o, ZoneComposite)
                ' The public overload is called on the child, so the child's part of the path
                ' starts with the child's own name.
                Dim path As String = child.GetFullPath(item)
                If Not String.IsNullOrEmpty(path) Then
                    Return String.Format("{0}\{1}", Me.Name, path)
                End If
            End If
        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' 同族のマルチ室内機のコレクション
    ''' </summary>
    Public Function GetFamilyGroup(ByVal item As IndoorSetting) As List(Of IndoorSetting)
        ' Finds the multi indoor units with FileWrite Allowed that belong to item's parent/child
        ' family on item's line. That line is item's Server, InterfaceNo and LineAddress.
        Return GetFamilyGroup(item, Me, New List(Of IndoorSetting))
    End Function

    Private Function GetFamilyGroup(ByVal item As IndoorSetting, ByVal composite As ZoneComposite, ByVal list As List(Of IndoorSetting)) As List(Of IndoorSetting)
        Dim o As ZoneComponent
        For Each o In composite.Children
            If TypeOf o Is IndoorSetting Then
                Dim indoor As IndoorSetting = CType(o, IndoorSetting)
                If indoor.FileWrite = Permissions.Allowed Then
                    If indoor.IsMulti Then
                        If item.Server = indoor.Server AndAlso item.InterfaceNo = indoor.InterfaceNo AndAlso item.LineAddress = indoor.LineAddress Then
                            ' If item is a child, the family is every unit with the same ParentID.
                            ' If item is a parent, the family is every unit whose ParentID equals
                            ' item's ModelID. Item itself is added by reference when it passes the
                            ' checks above.
                            If Not item.IsParent AndAlso item.ParentID = indoor.ParentID Then
                                list.Add(indoor)
                            ElseIf item.IsParent AndAlso item.ModelID = indoor.ParentID Then
                                list.Add(indoor)
                            ElseIf item Is indoor Then
                                list.Add(indoor)
                            End If
                        End If
                    End If
                End If
            ElseIf TypeOf o Is Midarel.Entity.ZoneComposite Then
                Dim child As Midarel.Entity.ZoneComposite = CType(o, Midarel.Entity.ZoneComposite)
                list = GetFamilyGroup(item, child, list)
            End If
        Next
        Return list

    End Function

    ''' <summary>
    ''' 同族のマルチ室内機のコレクション
    ''' </summary>
    ''' <remarks> Table出力等  </remarks>
    Public Function GetFamilyGroupAll(ByVal item As IndoorSetting) As List(Of IndoorSetting)
        ' Same family rules as GetFamilyGroup, but without the Server, InterfaceNo and LineAddress
        ' test, so family members on other lines are included too.
        Return GetFamilyGroupAll(item, Me, New List(Of IndoorSetting))
    End Function

    Private Function GetFamilyGroupAll(ByVal item As IndoorSetting, ByVal composite As ZoneComposite, ByVal list As List(Of IndoorSetting)) As List(Of IndoorSetting)
        Dim o As ZoneComponent
        For Each o In composite.Children
            If TypeOf o Is IndoorSetting Then
                Dim indoor As IndoorSetting = CType(o, IndoorSetting)
                If indoor.FileWrite = Permissions.Allowed Then
                    If indoor.IsMulti Then
                            If Not item.IsParent AndAlso item.ParentID = indoor.ParentID Then
                                list.Add(indoor)
                            ElseIf item.IsParent AndAlso item.ModelID = indoor.ParentID Then
                                list.Add(indoor)
                            ElseIf item Is indoor Then
                                list.Add(indoor)
                            End If
                    End If
                End If
            ElseIf TypeOf o Is Midarel.Entity.ZoneComposite Then
                Dim child As Midarel.Entity.ZoneComposite = CType(o, Midarel.Entity.ZoneComposite)
                list = GetFamilyGroupAll(item, child, list)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Searches the whole subtree.
    ''' </summary>
    Public Function GetIndoorList() As List(Of IndoorSetting)
        Return GetIndoorList(Me, New List(Of IndoorSetting), True)
    End Function
    Public Function GetIndoorList(ByVal isSearchChildren As Boolean) As List(Of IndoorSetting)
        Return GetIndoorList(Me, New List(Of IndoorSetting), isSearchChildren)
    End Function

    ''' <summary>
    ''' Each zone adds its own direct indoor units before descending into its subzones. For example,
    ''' root children [A, zone Z holding B, C] give [A, C, B].
    ''' </summary>
    Private Function GetIndoorList(ByVal composite As ZoneComposite, ByVal list As List(Of IndoorSetting), ByVal isSearchchildren As Boolean) As List(Of IndoorSetting)
        Dim o As ZoneComponent
        For Each o In composite.Children
            If TypeOf o Is IndoorSetting Then
                list.Add(CType(o, IndoorSetting))
            End If
        Next
        If isSearchchildren Then
            For Each o In composite.Children
                If TypeOf o Is ZoneComposite Then
                    Dim child As ZoneComposite = CType(o, ZoneComposite)
                    list = GetIndoorList(child, list, isSearchchildren)
                End If
            Next
        End If
        Return list
    End Function

    ''' <summary>
    ''' Returns the first unit whose ModelID equals no in a depth-first search, or Nothing if there
    ''' is none.
    ''' </summary>
    Public Function GetIndoorSetting(ByVal no As Integer) As IndoorSetting
        Return GetIndoorSetting(Me, no)
    End Function

    Private Function GetIndoorSetting(ByVal composite As ZoneComposite, ByVal no As Integer) As IndoorSetting
        Dim item As IndoorSetting = Nothing
        For Each o As Entity.ZoneComponent In composite.Children
            If TypeOf o Is IndoorSetting Then
                Dim indoor As IndoorSetting = CType(o, IndoorSetting)
                If indoor.ModelID <> no Then Continue For
                item = indoor
                Exit For
            Else
                ' Every child that is not an indoor unit is treated as a zone here.
                item = GetIndoorSetting(CType(o, ZoneComposite), no)
                If Not item Is Nothing Then Exit For
            End If
        Next
        Return item
    End Function

    ''' <summary>
    ''' Returns the largest ModelID in the subtree plus one. For example, ModelIDs 3, 7 and 5 give
    ''' 8. An empty tree gives 1, and because value starts at 0, negative IDs never raise the
    ''' result.
    ''' </summary>
    Public Function GetNewUnitNo() As Integer
        Dim value As Integer = 0

        Dim indoor As Entity.IndoorSetting
        For Each indoor In GetIndoorList(True)
            If value < indoor.ModelID Then
                value = indoor.ModelID
            End If
        Next

        Return value + 1
    End Function

    ''' <summary>
    ''' 該当キーと通信線で接続されているユニットのコレクションを返します。
    ''' </summary>
    ''' <param name="isParentOnly">親機のみ対象</param>
    Public Function GetLineList(ByVal item As IndoorSetting, ByVal isParentOnly As Boolean) As List(Of IndoorSetting)
        ' Collects the units in the subtree that share item's Server, InterfaceNo and LineAddress,
        ' provided item's own FileWrite is not NotAllowed.
        Return GetLineList(item, Me, New List(Of IndoorSetting), isParentOnly)
    End Function
    ''' <summary>
    ''' 該当キーと通信線で接続されているユニットのコレクションを返します。
    ''' </summary>
    ''' <param name="isParentOnly">親機のみ対象</param>
    Private Function GetLineList(ByVal item As IndoorSetting, ByVal composite As ZoneComposite, ByVal list As List(Of IndoorSetting), ByVal isParentOnly As Boolean) As List(Of IndoorSetting)
        For Each o As Entity.ZoneComponent In composite.Children
            If TypeOf o Is IndoorSetting Then
                Dim indoor As IndoorSetting = CType(o, IndoorSetting)
                ' A multi item pairs only with multi units. Any other item skips units of its own
                ' UnitType, so it gathers the other unit types on its line.
                If item.IsMulti Then
                    If Not indoor.IsMulti Then Continue For
                Else
                    If indoor.UnitType = item.UnitType Then Continue For
                End If
                If item.Server = indoor.Server AndAlso item.InterfaceNo = indoor.InterfaceNo AndAlso item.LineAddress = indoor.LineAddress AndAlso item.FileWrite <> Permissions.NotAllowed Then
                    If isParentOnly Then
                        If indoor.IsParent Then
                            list.Add(indoor)
                        End If
                    Else
                        list.Add(indoor)
                    End If
                End If
            ElseIf TypeOf o Is ZoneComposite Then
                Dim child As ZoneComposite = CType(o, ZoneComposite)
                list = Me.GetLineList(item, child, list, isParentOnly)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' 指定したユニットコレクションを返します。
    ''' </summary>
    ''' <param name="serverNo">サーバー番号</param>
    Public Function GetIndoorListToServer(ByVal serverNo As Integer) As List(Of IndoorSetting)
        ' Filters the full recursive indoor list by server number.
        Dim list As New List(Of IndoorSetting)
        Dim indoor As IndoorSetting
        For Each indoor In Me.GetIndoorList
            If indoor.Server = serverNo Then
                list.Add(indoor)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' 指定したユニットコレクションを返します。
    ''' </summary>
    ''' <param name="serverNo">サーバー番号</param>
    ''' <param name="interfaceNo">ポート番号</param>
    Public Function GetindoorListToInterface(ByVal serverNo As Integer, ByVal interfaceNo As Integer) As List(Of IndoorSetting)
        ' Filters the full recursive indoor list by both server number and interface number.
        Dim list As New List(Of IndoorSetting)
        Dim indoor As IndoorSetting
        For Each indoor In Me.GetIndoorList
            If indoor.Server = serverNo AndAlso indoor.InterfaceNo = interfaceNo Then
                list.Add(indoor)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Returns the custom or generic units on the given server from the whole subtree.
    ''' </summary>
    Public Function GetOtherList(ByVal serverNo As Integer) As List(Of IndoorSetting)
        Dim list As New List(Of IndoorSetting)
        Dim item As IndoorSetting
        For Each item In Me.GetIndoorList
            If item.Server = serverNo Then
                If item.IsCustom OrElse item.IsGeneric Then
                    list.Add(item)
                End If
            End If
        Next
        Return list

    End Function

    ''' <summary>
    ''' Returns the zone that directly holds item, found depth-first, or Nothing if item is not in
    ''' the subtree. A direct child of this zone returns this zone.
    ''' </summary>
    Public Function GetZone(ByVal item As Entity.ZoneComponent) As Entity.ZoneComposite
        Return GetZone(item, Me)
    End Function

    Private Function GetZone(ByVal item As Entity.ZoneComponent, ByVal composite As ZoneComposite) As ZoneComposite
        If composite.Children.Contains(item) Then Return composite

        Dim o As ZoneComponent
        For Each o In composite.Children
            If TypeOf o Is ZoneComposite Then
                Dim child As ZoneComposite = CType(o, ZoneComposite)
                Dim tmp As ZoneComposite = child.GetZone(item)
                If Not tmp Is Nothing Then Return tmp
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Lists this zone first and then every descendant zone in pre-order, one level at a time.
    ''' </summary>
    Public Function GetZoneList() As List(Of ZoneComposite)
        Return GetZoneList(Me, New List(Of ZoneComposite))
    End Function

    Private Function GetZoneList(ByVal composite As ZoneComposite, ByVal list As List(Of ZoneComposite)) As List(Of ZoneComposite)
        list.Add(composite)
        For Each item As ZoneComponent In composite.Children
            If Not TypeOf item Is ZoneComposite Then
                Continue For
            End If
            Dim zone As ZoneComposite = CType(item, ZoneComposite)
            list = Me.GetZoneList(zone, list)
        Next
        Return list
    End Function

    ''' <summary>
    ''' 外機Noの設定
    ''' </summary>
    ''' <param name="outdoorCollection">外機情報のコレクション</param>
    ''' <param name="equipment">設定</param>
    Public Sub SetOutdoorUnitNo(ByVal outdoorCollection As Midarel.Entity.OutdoorSettingCollection, ByVal equipment As Midarel.Entity.EquipmentEntity)
        ' Assigns OutdoorUnitNo to every indoor unit in the subtree. Multi units take the No of
        ' their connected outdoor unit. Custom and generic units are numbered one after another
        ' after the highest multi No.
        Dim maxMatsuMulti As Integer = 0
        Dim lineNo As Integer = 1
        Dim moveValue_Other As Integer
        Dim moveValue_This As Integer
        Dim serverNo As Integer

        moveValue_This = 0
        moveValue_Other = 0
        serverNo = -1
        Dim indoors As List(Of IndoorSetting) = Me.GetIndoorList
        ' Sorted with IndoorSetting's default comparison. The offsets below are recomputed each
        ' time a unit's Server differs from the previous unit's.
        indoors.Sort()

        For Each indoor As IndoorSetting In indoors
            'サーバーが変わった時{*}
            If serverNo <> indoor.Server Then
                Dim max As Integer = 0
                moveValue_This = 0
                moveValue_Other = 0

                ' The loop variable runs over server numbers 0 up to the current unit's server,
                ' not over ports.
                For port As Integer = 0 To indoor.Server
                    'グループ毎の個数を求める
                    Dim tbl As New Dictionary(Of Integer, Integer)
                    ' tbl maps each InterfaceNo to its count of multi outdoor units. An interface
                    ' that has only custom or generic units is recorded with a count of 0.
                    For Each item As OutdoorSetting In outdoorCollection.GetOutdoorListToServer(port, equipment, Me)
                        If item.IsMulti Then
                            ' max becomes the largest multi outdoor No found on servers 0 up to
                            ' the current server.
                            If max < item.No Then max = item.No
                            If tbl.ContainsKey(item.InterfaceNo) Then
                                tbl(item.InterfaceNo) += 1
                            Else
                                tbl.Add(item.InterfaceNo, 1)
                            End If
                        ElseIf item.IsCustom OrElse item.IsGeneric Then
                            If Not tbl.ContainsKey(item.InterfaceNo) Then
                                tbl.Add(item.InterfaceNo, 0)
                            End If
                        End If
                    Next
                    For Each key As Integer In tbl.Keys
                        ' Interfaces with no multi units count toward moveValue_Other on the
                        ' current server and toward moveValue_This on earlier servers.
                        If tbl(key) = 0 Then
                            If port = indoor.Server Then
                                moveValue_Other += 1
                            Else
                                moveValue_This += 1
                            End If
                        End If
                    Next
                Next
                If max <> 0 Then
                    ' lineNo restarts at 1 only when the highest multi No changes; otherwise
                    ' custom numbering continues from the previous server.
                    If maxMatsuMulti <> max Then
                        maxMatsuMulti = max
                        lineNo = 1
                    End If
                End If
                serverNo = indoor.Server
            End If

            If indoor.IsMulti Then
                Dim outdoor As OutdoorSetting = outdoorCollection.GetConnectedOutdoorSetting(indoor)
                ' Multi units are shifted by the interfaces without multi units found on earlier
                ' servers.
                indoor.OutdoorUnitNo = outdoor.No + moveValue_This
            ElseIf indoor.IsCustom OrElse indoor.IsGeneric Then
                ' Example: server 0 has interface 1 with multi outdoor units No 1 and 2, and
                ' interface 2 with only custom units. That gives max 2, moveValue_Other 1 and
                ' moveValue_This 0. The first custom unit gets 1+2+0+1=4 and the next gets 5.
                indoor.OutdoorUnitNo = lineNo + maxMatsuMulti + moveValue_This + moveValue_Other
                lineNo += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' 松G2用外機ローカルシリアルNoの設定
    ''' </summary>
    ''' <param name="outdoorCollection">外機情報のコレクション</param>
    ''' <param name="equipment">設定</param>
    Public Sub SetOutdoorLocalSerialNo(ByVal outdoorCollection As Midarel.Entity.OutdoorSettingCollection, ByVal equipment As Midarel.Entity.EquipmentEntity)
        ' Same numbering as SetOutdoorUnitNo, but it uses LocalSerialNo and writes
        ' OutdoorLocalSerialNo.
        Dim maxMatsuMulti As Integer = 0
        Dim lineNo As Integer = 1
        Dim moveValue_Other As Integer
        Dim moveValue_This As Integer
        Dim serverNo As Integer

        moveValue_This = 0
        moveValue_Other = 0
        serverNo = -1
        Dim indoors As List(Of IndoorSetting) = Me.GetIndoorList
        indoors.Sort()

        For Each indoor As IndoorSetting In indoors
            'サーバーが変わった時{*}
            If serverNo <> indoor.Server Then
                Dim max As Integer = 0
                moveValue_This = 0
                moveValue_Other = 0

                For port As Integer = 0 To indoor.Server
                    'グループ毎の個数を求める
                    Dim tbl As New Dictionary(Of Integer, Integer)
                    For Each item As OutdoorSetting In outdoorCollection.GetOutdoorListToServer(port, equipment, Me)
                        ' Unlike SetOutdoorUnitNo, only parent outdoor units count toward the
                        ' interface table and the maximum.
                        If Not item.IsParent Then Continue For
                        If item.IsMulti Then
                            If max < item.LocalSerialNo Then max = item.LocalSerialNo
                            If tbl.ContainsKey(item.InterfaceNo) Then
                                tbl(item.InterfaceNo) += 1
                            Else
                                tbl.Add(item.InterfaceNo, 1)
                            End If
                        ElseIf item.IsCustom OrElse item.IsGeneric Then
                            If Not tbl.ContainsKey(item.InterfaceNo) Then
                                tbl.Add(item.InterfaceNo, 0)
                            End If
                        End If
                    Next
                    For Each key As Integer In tbl.Keys
                        If tbl(key) = 0 Then
                            If port = indoor.Server Then
                                moveValue_Other += 1
                            Else
                                moveValue_This += 1
                            End If
                        End If
                    Next
                Next
                If max <> 0 Then
                    If maxMatsuMulti <> max Then
                        maxMatsuMulti = max
                        lineNo = 1
                    End If
                End If
                serverNo = indoor.Server
            End If

            If indoor.IsMulti Then
                Dim outdoor As OutdoorSetting = outdoorCollection.GetConnectedOutdoorSetting(indoor)
                indoor.OutdoorLocalSerialNo = outdoor.LocalSerialNo + moveValue_This
            ElseIf indoor.IsCustom OrElse indoor.IsGeneric Then
                ' The custom and generic sequence is built the same way as in SetOutdoorUnitNo, on
                ' top of the highest parent LocalSerialNo.
                indoor.OutdoorLocalSerialNo = lineNo + maxMatsuMulti + moveValue_This + moveValue_Other
                lineNo += 1
            End If
        Next

    End Sub

#End Region

#Region " ICloneable メンバー "

    ''' <summary>
    ''' Each child is copied through its own Clone, so the whole subtree is duplicated and the copy
    ''' shares no child objects with the original. The name and the three inherited settings are
    ''' copied as well.
    ''' </summary>
    Protected Overrides Function CloneableClone() As Object
        Dim clone As New ZoneComposite(Me.Name)

        Dim component As ZoneComponent
        With clone
            For Each component In _children
                .Children.Add(component.Clone)
            Next
            .DemandNo = Me.DemandNo
            .SubTotalZoneLevel = Me.SubTotalZoneLevel
            .TallyClassification = Me.TallyClassification
        End With

        Return clone
    End Function

#End Region

#Region " その他 "

    ''' <summary>
    ''' Shows the zone's name wherever the zone is displayed as text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

#End Region

End Class
End Namespace
