' Holds a central controller's configuration as three pairs of a count and a
' ControllerSettingCollection (compliant, central, ON/OFF), plus the BMS and network SystemTypes
' values. The collections are created with the object and exposed read-only, so XmlSerializer
' fills them by adding items to the existing instances under the XmlArray and XmlArrayItem element
' names. Clone goes through the ICloneable implementation, which builds a fresh entity and copies
' every field into it. Nothing here ties a count to the size of its collection; each count is
' stored and copied as set.
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports PSC.Framework.Common

Namespace Entity
''' <summary>
''' 集中コントローラクラス
''' </summary>
''' <remarks></remarks>
Public Class CentralControllerEntity
  Implements ICloneable

  Private _compliantCount As Integer
  ''' <summary>
  ''' Created once per instance and never replaced, since the property has no setter; callers and
  ''' the serializer both work on this same collection.
  ''' </summary>
  Private _compliantSettings As New ControllerSettingCollection
  Private _centralCount As Integer
  Private _centralSettings As New ControllerSettingCollection
  Private _onOffCount As Integer
  Private _onOffSettings As New ControllerSettingCollection
  ''' <summary>
  ''' Both system fields start as SystemTypes.None until a setter assigns them.
  ''' </summary>
  Private _bmsSystem As SystemTypes = SystemTypes.None
  Private _networkSystem As SystemTypes = SystemTypes.None

  ''' <summary>
  ''' コンプライアント数を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property CompliantCount() As Integer
    Get
      Return Me._compliantCount
    End Get
    Set(ByVal value As Integer)
      Me._compliantCount = value
    End Set
  End Property

  ''' <summary>
  ''' コンプライアント設定集合を取得
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <XmlArrayItem("CompliantSetting", GetType(ControllerSettingEntity))> _
  <XmlArray("CompliantSettings")> _
  Public ReadOnly Property CompliantSettings() As ControllerSettingCollection
    Get
      Return Me._compliantSettings
    End Get
  End Property

  ''' <summary>
  ''' セントラル数を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property CentralCount() As Integer
    Get
      Return Me._centralCount
    End Get
    Set(ByVal value As Integer)
      Me._centralCount = value
    End Set
  End Property

  ''' <summary>
  ''' セントラル設定集合を取得
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <XmlArrayItem("CentralSetting", GetType(ControllerSettingEntity))> _
  <XmlArray("CentralSettings")> _
  Public ReadOnly Property CentralSettings() As ControllerSettingCollection
    Get
      Return Me._centralSettings
    End Get
  End Property

  ''' <summary>
  ''' ON/OFF数を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property OnOffCount() As Integer
    Get
      Return Me._onOffCount
    End Get
    Set(ByVal value As Integer)
      Me._onOffCount = value
    End Set
  End Property

  ''' <summary>
  ''' ON/OFF設定集合を取得
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <XmlArrayItem("OnOffSetting", GetType(ControllerSettingEntity))> _
  <XmlArray("OnOffSettings")> _
  Public ReadOnly Property OnOffSettings() As ControllerSettingCollection
    Get
      Return Me._onOffSettings
    End Get
  End Property

  ''' <summary>
  ''' BMSシステムを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property BmsSystem() As SystemTypes
    Get
      Return Me._bmsSystem
    End Get
    Set(ByVal value As SystemTypes)
      Me._bmsSystem = value
    End Set
  End Property

  ''' <summary>
  ''' ネットワークシステムを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property NetworkSystem() As SystemTypes
    Get
      Return Me._networkSystem
    End Get
    Set(ByVal value As SystemTypes)
      Me._networkSystem = value
    End Set
  End Property

  Public Function Clone() As CentralControllerEntity
    ' Routes through the ICloneable implementation and casts the Object back, so both entry points
    ' produce the same copy.
    Return CType(DirectCast(Me, ICloneable).Clone, CentralControllerEntity)
  End Function

  Private Function CloneableClone() As Object Implements System.ICloneable.Clone
    ' The new entity brings its own empty collections, which are filled below rather than
    ' assigned, because the collection properties have no setters.
    Dim entity As New CentralControllerEntity
    '*** コンプラ情報
    entity.CompliantCount = Me._compliantCount
    For Each item As ControllerSettingEntity In Me._compliantSettings
      ' Each setting is added as item.Clone, so adding to or removing from the copy's collection
      ' leaves this entity's collection as it is.
      entity.CompliantSettings.Add(item.Clone)
    Next
    '*** セントラル情報
    entity.CentralCount = Me._centralCount
    For Each item As ControllerSettingEntity In Me._centralSettings
      entity.CentralSettings.Add(item.Clone)
    Next
    '*** ON/OFF情報
    entity.OnOffCount = Me._onOffCount
    For Each item As ControllerSettingEntity In _onOffSettings
      entity.OnOffSettings.Add(item.Clone)
    Next
    '*** BMSシステム（拡張機能）
    entity.BmsSystem = Me._bmsSystem
    '*** ネットワークシステム
    entity.NetworkSystem = Me._networkSystem
    ' Counts and the two SystemTypes values are copied as plain values alongside the cloned
    ' settings.
    Return entity
  End Function

End Class
End Namespace
