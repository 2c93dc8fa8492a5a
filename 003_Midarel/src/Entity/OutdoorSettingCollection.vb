' Keeps the outdoor unit and direct-expansion package settings and answers lookups over them: by
' No, by the address an indoor unit shares with its outdoor unit, by server, and by server and
' interface. Address matching compares Server, InterfaceNo and LineAddress and accepts only parent
' entries (ModelNo 1) whose FileWrite is not NotAllowed. Where a full list is wanted, each parent
' is followed by clones for its further combined models, numbered after it, using the capacity
' data of the equipment entity. These clones go into the returned lists only and are never added
' to this collection.
Namespace Entity

    ''' <summary>
    ''' 室外機及び直膨パッケージ設定値の配列クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OutdoorSettingCollection
        Inherits PSC.Framework.Collections.GenericCollection(Of OutdoorSetting)
        Implements ICloneable

#Region " METHODS "

        ''' <summary>
        ''' Noに一致する室外機インスタンスを返します。
        ''' </summary>
        ''' <param name="no"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetOutdoorSetting(ByVal no As Integer) As OutdoorSetting
            ' Linear scan: the first entry whose No matches wins, and Nothing is returned when
            ' none does.
            For Each outdoorSetting As OutdoorSetting In Me
                If outdoorSetting.No = no Then
                    Return outdoorSetting
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' 新しいNoを返します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetNewUnitNo() As Integer
            Dim result As Integer = 0
            ' Sorts a copy, so this collection's own order is left unchanged.
            Dim tempList As New OutdoorSettingCollection
            tempList.AddRange(Me.ToArray)

            ' Numbering starts at 1 for an empty collection.
            If Me.List.Count = 0 Then
                result = 1
            Else
                tempList.Sort()
                ' OutdoorSetting compares by No, so the sorted copy's last entry holds the highest
                ' No: Nos 3, 1 and 7 give 7 + 1 = 8. Gaps below the highest number are not reused.
                result = tempList(Me.List.Count() - 1).No + 1
            End If

            Return result
        End Function

        ''' <summary>
        ''' 室内機インスタンスと接続関係にある室外機種インスタンスを返します。
        ''' </summary>
        ''' <param name="indoor"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetConnectedOutdoorSetting(ByVal indoor As Midarel.Entity.IndoorSetting) As Midarel.Entity.OutdoorSetting

            ' An indoor unit without a type is given no outdoor unit.
            If indoor.UnitType = UnitTypes.None Then
                Return Nothing
            End If

            Dim outdoor As Midarel.Entity.OutdoorSetting = Nothing

            For Each candidate As Midarel.Entity.OutdoorSetting In Me
                ' A multi indoor unit is paired only with multi outdoor entries.
                If indoor.IsMulti Then
                    If Not candidate.IsMulti Then
                        Continue For
                    End If
                Else
                    If indoor.UnitType = candidate.UnitType Then
                        Continue For
                    End If
                End If

                ' The first candidate with the indoor unit's Server, InterfaceNo and LineAddress
                ' that is a parent (ModelNo 1) and not NotAllowed ends the search; Nothing is
                ' returned if none qualifies.
                If candidate.Server = indoor.Server AndAlso _
                   candidate.InterfaceNo = indoor.InterfaceNo AndAlso _
                   candidate.LineAddress = indoor.LineAddress AndAlso _
                   candidate.ModelNo = 1 AndAlso _
                   candidate.FileWrite <> Permissions.NotAllowed Then

                    outdoor = candidate
                    Exit For
                End If
            Next
            Return outdoor
        End Function

        ''' <summary>
        ''' 室内機インスタンスと接続関係にある室外機種インスタンス配列を返します。
        ''' </summary>
        ''' <param name="indoor"></param>
        ''' <param name="isParentOnly"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetOutdoorSettingGroup(ByVal indoor As Midarel.Entity.IndoorSetting, ByVal isParentOnly As Boolean, ByVal equipment As Midarel.Entity.EquipmentEntity) As List(Of Midarel.Entity.OutdoorSetting)

            Dim outdoorGroup As New List(Of Midarel.Entity.OutdoorSetting)

            With Me
                For Each outdoor As Midarel.Entity.OutdoorSetting In Me
                    If indoor.IsMulti Then
                        If Not outdoor.IsMulti Then
                            Continue For
                        End If
                    Else
                        If indoor.UnitType = outdoor.UnitType Then
                            Continue For
                        End If
                    End If

                    ' Uses the same type and address filter as GetConnectedOutdoorSetting, but
                    ' collects every matching parent instead of stopping at the first.
                    If outdoor.Server = indoor.Server AndAlso _
                       outdoor.InterfaceNo = indoor.InterfaceNo AndAlso _
                       outdoor.LineAddress = indoor.LineAddress AndAlso _
                       outdoor.IsParent AndAlso _
                       outdoor.FileWrite <> Permissions.NotAllowed Then

                        ' With isParentOnly, only the parent itself is added; otherwise the parent
                        ' is followed by its combined-model clones.
                        If isParentOnly Then
                            If outdoor.IsParent Then
                                outdoorGroup.Add(outdoor)
                            End If
                        Else
                            outdoorGroup.Add(outdoor)

                            '組合せ台数分処理
                            Dim capacity As Midarel.Entity.OutdoorCapacity = _
                                equipment.GetOutdoorCapacity(outdoor.UnitType, outdoor.CapacityNo)

                            ' Adds one clone per combined model after the first. For parent No 10
                            ' with three combined models, the clones get No 11 and 12, ParentID
                            ' 10, ModelNo 2 and 3, and the second and third model names. A
                            ' one-model list adds none.
                            For i As Integer = 1 To capacity.CombinedModel.Count - 1
                                Dim newOutdoor As Midarel.Entity.OutdoorSetting = outdoor.Clone()
                                newOutdoor.No = outdoor.No + i
                                newOutdoor.ParentID = outdoor.No
                                newOutdoor.ModelNo = i + 1
                                newOutdoor.ModelName = capacity.CombinedModel(i)
                                outdoorGroup.Add(newOutdoor)
                            Next
                        End If
                    End If
                Next
            End With

            Return outdoorGroup
        End Function

        ''' <summary>
        ''' サーバーに接続される室外機種および直膨パッケージインスタンスの配列を返します。
        ''' </summary>
        ''' <param name="serverNo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetOutdoorListToServer(ByVal serverNo As Integer, _
                                               ByVal equipment As Midarel.Entity.EquipmentEntity, _
                                               ByVal zone As Midarel.Entity.ZoneComposite) As List(Of Midarel.Entity.OutdoorSetting)
            Dim setting As New List(Of Midarel.Entity.OutdoorSetting)

            '室外機
            For Each outdoor As Midarel.Entity.OutdoorSetting In Me
                ' Every outdoor entry on the server is taken, whatever its FileWrite setting.
                If outdoor.Server <> serverNo Then
                    Continue For
                End If

                setting.Add(outdoor)

                '組合せ台数分処理
                Dim capacity As Midarel.Entity.OutdoorCapacity = _
                    equipment.GetOutdoorCapacity(outdoor.UnitType, outdoor.CapacityNo)

                ' Uses the same numbering as GetOutdoorSettingGroup: No = parent No + i, ParentID
                ' = parent No, ModelNo = i + 1.
                For i As Integer = 1 To capacity.CombinedModel.Count - 1
                    Dim newOutdoor As Midarel.Entity.OutdoorSetting = outdoor.Clone()
                    newOutdoor.No = outdoor.No + i
                    newOutdoor.ParentID = outdoor.No
                    newOutdoor.ModelNo = i + 1
                    setting.Add(newOutdoor)
                Next
            Next

            '直膨パッケージ
            For Each indoor As Midarel.Entity.IndoorSetting In zone.GetIndoorList
                ' Packages are built only from indoor units on this server whose FileWrite is
                ' exactly Allowed and that report IsCustom.
                If indoor.Server <> serverNo OrElse indoor.FileWrite <> Permissions.Allowed Then
                    Continue For
                End If
                If Not indoor.IsCustom() Then
                    Continue For
                End If

                ' The indoor capacity's OutdoorNo picks the outdoor capacity entry for the indoor
                ' unit's type.
                Dim indoorCapacity As Midarel.Entity.IndoorCapacity = equipment.GetIndoorCapacity(indoor.ModelType, indoor.CapacityNo)
                Dim outdoorCapacity As Midarel.Entity.OutdoorCapacity = _
                    equipment.GetOutdoorCapacity(indoor.UnitType, indoorCapacity.OutdoorNo)

                ' Each package becomes a new OutdoorSetting from the indoor-based constructor. It
                ' is not added to this collection, and its No stays at the constructor default of
                ' 1.
                setting.Add(New Midarel.Entity.OutdoorSetting(indoor, indoorCapacity, outdoorCapacity))
            Next

            Return setting
        End Function

        ''' <summary>
        ''' サーバーとインターフェースに接続される室外機種インスタンスの配列を返します。
        ''' </summary>
        ''' <param name="serverNo"></param>
        ''' <param name="interfaceNo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetOutdoorListToInterface(ByVal serverNo As Integer, _
                                                  ByVal interfaceNo As Integer) As List(Of Midarel.Entity.OutdoorSetting)
            Dim setting As New List(Of Midarel.Entity.OutdoorSetting)

            For Each outdoor As Midarel.Entity.OutdoorSetting In Me
                ' An entry must match both server and interface; the returned list holds these
                ' same objects, not clones.
                If outdoor.Server <> serverNo OrElse outdoor.InterfaceNo <> interfaceNo Then
                    Continue For
                Else
                    setting.Add(outdoor)
                End If
            Next

            Return setting
        End Function

        Public Function Clone() As Midarel.Entity.OutdoorSettingCollection
            Return DirectCast(Me.CloneableClone(), Midarel.Entity.OutdoorSettingCollection)
        End Function

        ''' <summary>
        ''' Builds a new collection in which each entry is replaced by its own OutdoorSetting.Clone
        ''' copy, so the copies' pipe-length entries and collections are separate objects.
        ''' </summary>
        Private Function ICloneableClone() As Object Implements System.ICloneable.Clone
            Dim clone As New Midarel.Entity.OutdoorSettingCollection
            For Each outdoor As Entity.OutdoorSetting In Me
                clone.Add(outdoor.Clone)
            Next
            Return clone
        End Function

#End Region

    End Class

End Namespace
