' Describes one server: its network address, the prohibited-time table, backup and download
' schedules with their last-run status, notice intervals, ROM information and runtime-only state.
' The prohibited-time array is shared state: DailyReport reads slot 1, UpdateTime lists slots 2
' onward, and IsProhibitedTime and SetDefaultSchedule test times against windows built around
' every non-empty slot. The backup and download schedule arrays are indexed by the Scheduling
' value; IsBackupRunnable and IsDownloadRunnable match a moment against them, and
' SetDefaultSchedule moves their times out of prohibited windows. IsBackupNotifiable and
' IsDownloadNotifiable compare the latest run times with the notice intervals that
' SetNoticeSetting loads, so those intervals need to be set before the checks mean anything.
' XmlSerializer does not write the members marked XmlIgnore.
Option Strict On

Imports PSC.Framework.Common
Imports PSC.Framework.Data.Common
Imports PSC.Framework.Net
Imports PSC.Framework.Utilities

Imports System
Imports System.ComponentModel
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Collections.Generic

Namespace Entity
''' <summary>
''' サーバシステムクラス
''' </summary>
''' <remarks></remarks>
Public Class ServerEntity
  Inherits PSC.Framework.AbstractEntity
  Implements INetDevice

#Region " Private Fields "

  '*** サーバ関連
  Private _name As String
  Private _address As String
  Private _netmask As String
  Private _gateway As String
  '*** スケジュール関連
  Private _prohibitedTime() As String = New String() {"00:00", "", "", "", ""}
  Private _monthlyReport As String
  '*** バックアップ関連
  Private _autoBackup As Boolean = True
  ''' <summary>
  ''' Selects which _backupSchedule entry IsBackupRunnable reads and which interval
  ''' IsBackupNotifiable applies; starts at Daily.
  ''' </summary>
  Private _backupScheduling As Scheduling = Midarel.Scheduling.Daily
  ''' <summary>
  ''' The three entries are built as a default entry, one with No 0 and one with No 31. Each check
  ''' reads the entry at the index equal to its Scheduling value, so array order must follow that
  ''' enum.
  ''' </summary>
  Private _backupSchedule() As ScheduleEntity = New ScheduleEntity() {New ScheduleEntity, New ScheduleEntity(0), New ScheduleEntity(31)}
  '*** ダウンロード関連
  Private _autoDownload As Boolean = False
  Private _downloadScheduling As Scheduling = Midarel.Scheduling.Daily
  ''' <summary>
  ''' Same layout and defaults as _backupSchedule; IsDownloadRunnable reads it, and
  ''' SetDefaultSchedule changes it in the same way.
  ''' </summary>
  Private _downloadSchedule() As ScheduleEntity = New ScheduleEntity() {New ScheduleEntity, New ScheduleEntity(0), New ScheduleEntity(31)}
  '*** 指定フォルダ保存
  Private _specifiedDirectory As Boolean = False
  Private _backupDirectory As String = String.Empty
  Private _downloadDirectory As String = String.Empty
  Private _restoreDirectory As String = String.Empty
  '*** ステータス情報
  Private _latestBackupTime As Date
  ''' <summary>
  ''' Only stored here; the notice checks use the latest times, not the sizes.
  ''' </summary>
  Private _latestBackupSize As Long
  ''' <summary>
  ''' Like _latestBackupTime, starts at Date.MinValue until set, so the notice checks report any
  ''' realistic target as due until a real time is stored.
  ''' </summary>
  Private _latestDownloadTime As Date
  Private _latestDownloadSize As Long
  '*** システムオペレーション関連
  Private _operation As Integer
  Private _truncateGroup As Integer
  '*** ROM情報（一時作業用）
  Private _systemType As SystemTypes
  Private _serverType As ServerTypes
  Private _guid As String
  ''' <summary>
  ''' Filled by SetNoticeSetting. _noticeDays feeds the Daily checks, _noticeWeek is multiplied by 7
  ''' days for Weekly, and _noticeMonth is added as months for Monthly.
  ''' </summary>
  Private _noticeDays As Integer
  Private _noticeWeek As Integer
  Private _noticeMonth As Integer
  Private _version As String = String.Empty
  Private _release As Date
  Private _isAuto As Boolean = False
  '*** 自動実行中のチェック用（二重起動対策）
  Private _isRunning As Boolean = False
  '*** オプションなパラメータ
  Private _state As Object
  ''' <summary>
  ''' Private with no property of its own, so it is reachable only through GetParameter and
  ''' SetParameter, and XmlSerializer does not write it.
  ''' </summary>
  Private _parameter As New Dictionary(Of String, Object)
  '*** ジャンプ待ち合わせ用
  Private _manualEvent As ManualResetEvent

#End Region

#Region " Public Constructors "

  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    '*** 初期値は何もしない
  End Sub

  Public Sub New(ByVal name As String)
    ' Sets only the name; every other field keeps its declared default.
    _name = name
  End Sub

#End Region

#Region " Public Properties "

  ''' <summary>
  ''' サーバー名を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Name() As String Implements INetDevice.Name
    Get
      Return Me._name
    End Get
    Set(ByVal value As String)
      Me._name = value
    End Set
  End Property

  ''' <summary>
  ''' IPアドレスを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Address() As String Implements INetDevice.Address
    Get
      Return Me._address
    End Get
    Set(ByVal value As String)
      Me._address = value
    End Set
  End Property

  ''' <summary>
  ''' 集中制御サブネットマスク情報を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Netmask() As String
    Get
      Return Me._netmask
    End Get
    Set(ByVal value As String)
      Me._netmask = value
    End Set
  End Property

  ''' <summary>
  ''' 集中制御ゲートウェー情報を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Gateway() As String
    Get
      Return Me._gateway
    End Get
    Set(ByVal value As String)
      Me._gateway = value
    End Set
  End Property

  ''' <summary>
  ''' 日報作成時間を取得
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property DailyReport() As String
    Get
      ' Slot 1 of the prohibited-time table, an empty string by default; SetDefaultSchedule
      ' compares it as a string with a candidate monthly time.
      Return Me._prohibitedTime(1)
    End Get
  End Property

  ''' <summary>
  ''' 月報作成時間を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property MonthlyReport() As String
    Get
      Return Me._monthlyReport
    End Get
    Set(ByVal value As String)
      Me._monthlyReport = value
    End Set
  End Property

  ''' <summary>
  ''' 更新処理時間を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property UpdateTime() As String
    Get
      Dim items As New List(Of String)
      ' Starts at slot 2, so the slot 0 and slot 1 times are left out, and empty slots are
      ' dropped. {"00:00","01:00","03:00","","05:30"} gives "03:00,05:30", and a table with no
      ' non-empty slot from 2 on gives an empty string.
      For i As Integer = 2 To Me._prohibitedTime.Length - 1
        If Not String.IsNullOrEmpty(Me._prohibitedTime(i)) Then
          items.Add(Me._prohibitedTime(i))
        End If
      Next
      Return String.Join(",", items.ToArray)
    End Get
  End Property

  ''' <summary>
  ''' 更新禁止時間を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property ProhibitedTime() As String()
    Get
      ' Returns the live array, so changing an element changes what DailyReport, UpdateTime and
      ' the window checks see.
      Return Me._prohibitedTime
    End Get
    Set(ByVal value As String())
      ' A replacement array needs at least two elements for DailyReport to read slot 1; UpdateTime
      ' and the window checks follow its length.
      Me._prohibitedTime = value
    End Set
  End Property

  ''' <summary>
  ''' 自動バックアップを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property AutoBackup() As Boolean
    Get
      Return Me._autoBackup
    End Get
    Set(ByVal value As Boolean)
      Me._autoBackup = value
    End Set
  End Property

  ''' <summary>
  ''' バックアップスケジュールを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property BackupScheduling() As Scheduling
    Get
      Return Me._backupScheduling
    End Get
    Set(ByVal value As Scheduling)
      Me._backupScheduling = value
    End Set
  End Property

  ''' <summary>
  ''' バックアップスケジュール設定配列を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property BackupSchedule() As ScheduleEntity()
    Get
      ' Returns the live array. SetDefaultSchedule edits its entries in place and IsBackupRunnable
      ' indexes it by Scheduling, so a replacement needs an element at each Scheduling index used.
      Return Me._backupSchedule
    End Get
    Set(ByVal value As ScheduleEntity())
      Me._backupSchedule = value
    End Set
  End Property

  ''' <summary>
  ''' 自動ダウンロードを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property AutoDownload() As Boolean
    Get
      Return Me._autoDownload
    End Get
    Set(ByVal value As Boolean)
      Me._autoDownload = value
    End Set
  End Property

  ''' <summary>
  ''' ダウンロードスケジュールを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property DownloadScheduling() As Scheduling
    Get
      Return Me._downloadScheduling
    End Get
    Set(ByVal value As Scheduling)
      Me._downloadScheduling = value
    End Set
  End Property

  ''' <summary>
  ''' ダウンロードスケジュール設定配列を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property DownloadSchedule() As ScheduleEntity()
    Get
      Return Me._downloadSchedule
    End Get
    Set(ByVal value As ScheduleEntity())
      Me._downloadSchedule = value
    End Set
  End Property

  ''' <summary>
  ''' 指定フォルダー保存を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property SpecifiedDirectory() As Boolean
    Get
      Return Me._specifiedDirectory
    End Get
    Set(ByVal value As Boolean)
      Me._specifiedDirectory = value
    End Set
  End Property

  ''' <summary>
  ''' バックアップデータの保存ディレクトリを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property BackupDirectory() As String
    Get
      Return Me._backupDirectory
    End Get
    Set(ByVal value As String)
      Me._backupDirectory = value
    End Set
  End Property

  ''' <summary>
  ''' ダウンロードデータの保存ディレクトリを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property DownloadDirectory() As String
    Get
      Return Me._downloadDirectory
    End Get
    Set(ByVal value As String)
      Me._downloadDirectory = value
    End Set
  End Property

  ''' <summary>
  ''' レストア データの保存ディレクトリを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property RestoreDirectory() As String
    Get
      Return Me._restoreDirectory
    End Get
    Set(ByVal value As String)
      Me._restoreDirectory = value
    End Set
  End Property

  ''' <summary>
  ''' 最終バックアップ時刻を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property LatestBackupTime() As Date
    Get
      Return Me._latestBackupTime
    End Get
    Set(ByVal value As Date)
      Me._latestBackupTime = value
    End Set
  End Property

  ''' <summary>
  ''' 最終バックアップファイルサイズを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property LatestBackupSize() As Long
    Get
      Return Me._latestBackupSize
    End Get
    Set(ByVal value As Long)
      Me._latestBackupSize = value
    End Set
  End Property

  ''' <summary>
  ''' 最終ダウンロード時刻を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property LatestDownloadTime() As Date
    Get
      Return Me._latestDownloadTime
    End Get
    Set(ByVal value As Date)
      Me._latestDownloadTime = value
    End Set
  End Property

  ''' <summary>
  ''' 最終ダウンロードファイルサイズを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property LatestDownloadSize() As Long
    Get
      Return Me._latestDownloadSize
    End Get
    Set(ByVal value As Long)
      Me._latestDownloadSize = value
    End Set
  End Property

#Region " Operation "

  ''' <summary>
  ''' Operation and TruncateGroup are runtime values kept out of XmlSerializer output.
  ''' </summary>
  <XmlIgnore()> Public Property Operation() As Integer
    Get
      Return Me._operation
    End Get
    Set(ByVal value As Integer)
      Me._operation = value
    End Set
  End Property

  <XmlIgnore()> Public Property TruncateGroup() As Integer
    Get
      Return Me._truncateGroup
    End Get
    Set(ByVal value As Integer)
      Me._truncateGroup = value
    End Set
  End Property

#End Region

  ''' <summary>
  ''' システムタイプを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property SystemType() As SystemTypes
    Get
      Return Me._systemType
    End Get
    Set(ByVal value As SystemTypes)
      Me._systemType = value
    End Set
  End Property

  ''' <summary>
  ''' サーバータイプを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <DefaultValue(GetType(ServerTypes), "None")> _
  Public Property ServerType() As ServerTypes
    Get
      ' Because of the DefaultValue attribute, XmlSerializer leaves ServerType out of its output
      ' when it equals None.
      Return Me._serverType
    End Get
    Set(ByVal value As ServerTypes)
      Me._serverType = value
    End Set
  End Property

  Public Property Guid() As String
    Get
      Return Me._guid
    End Get
    Set(ByVal value As String)
      Me._guid = value
    End Set
  End Property

  ''' <summary>
  ''' 何日通知するか
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property NoticeDays() As Integer
    Get
      Return Me._noticeDays
    End Get
    Set(ByVal value As Integer)
      Me._noticeDays = value
    End Set
  End Property

  ''' <summary>
  ''' 何週間ごとに通知するか
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property NoticeWeek() As Integer
    Get
      Return Me._noticeWeek
    End Get
    Set(ByVal value As Integer)
      Me._noticeWeek = value
    End Set
  End Property

  ''' <summary>
  ''' 何ヶ月毎に通知するか
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property NoticeMonth() As Integer
    Get
      Return Me._noticeMonth
    End Get
    Set(ByVal value As Integer)
      Me._noticeMonth = value
    End Set
  End Property

  ''' <summary>
  ''' ROMバージョンを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <[XmlIgnore]()> _
  Public Property Version() As String
    Get
      Return Me._version
    End Get
    Set(ByVal value As String)
      Me._version = value
    End Set
  End Property

  ''' <summary>
  ''' ROMリリース日時を取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <[XmlIgnore]()> _
  Public Property Release() As Date
    Get
      Return Me._release
    End Get
    Set(ByVal value As Date)
      Me._release = value
    End Set
  End Property

  ''' <summary>
  ''' ROMよみ込み動作を自動的に行うかどうか
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <[XmlIgnore]()> _
    Public Property IsAuto() As Boolean
    Get
      Return Me._isAuto
    End Get
    Set(ByVal value As Boolean)
      Me._isAuto = value
    End Set
  End Property

  ''' <summary>
  ''' IsRunning, State and ManualEvent, like IsAuto, are kept out of XmlSerializer output, so saved
  ''' XML never restores them.
  ''' </summary>
  <[XmlIgnore]()> _
    Public Property IsRunning() As Boolean
    Get
      Return Me._isRunning
    End Get
    Set(ByVal value As Boolean)
      Me._isRunning = value
    End Set
  End Property

  ''' <summary>
  ''' State オブジェクトを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <[XmlIgnore]()> _
    Public Property State() As Object
    Get
      Return Me._state
    End Get
    Set(ByVal value As Object)
      Me._state = value
    End Set
  End Property

  ''' <summary>
  ''' 手動イベントオブジェクトを取得または設定
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <[XmlIgnore]()> _
  Public Property ManualEvent() As ManualResetEvent
    Get
      Return Me._manualEvent
    End Get
    Set(ByVal value As ManualResetEvent)
      Me._manualEvent = value
    End Set
  End Property

#End Region

#Region " Public Methods "

#Region " Prohibited Time Methods "

  ''' <summary>
  ''' 更新禁止かどうかを取得
  ''' </summary>
  ''' <param name="parameter">文字列を取得</param>
  ''' <param name="value">スケジュールテーブル</param>
  ''' <returns>True:禁止, False:禁止には該当しない</returns>
  ''' <remarks></remarks>
  Public Function IsProhibitedTime(ByVal parameter As String, ByVal value As String) As Boolean
    ' The parameter lists one "before-after" pair of minutes per prohibited-time slot, in slot
    ' order, separated by commas.
    Dim items As String() = parameter.Split(","c)
    For i As Integer = 0 To Me._prohibitedTime.Length - 1
      ' Empty slots are skipped, so with the default table only slot 0 ("00:00") can ever match.
      If String.IsNullOrEmpty(Me._prohibitedTime(i)) Then
        Continue For
      End If
      ' Slots with no matching pair in the parameter are ignored rather than failing.
      If items.Length - 1 >= i Then
        ' Each pair must contain a hyphen, since values(1) is read unconditionally; a non-numeric
        ' side parses to 0.
        Dim values As String() = items(i).Split("-"c)
        Dim start As Integer = 0
        Integer.TryParse(values(0), start)
        Dim final As Integer = 0
        Integer.TryParse(values(1), final)
        ' A "0-0" pair switches its slot off.
        If start <> 0 OrElse final <> 0 Then
          '*** ここに該当項目を取得
          Dim target As Date = Date.Parse(value)
          ' Date.Parse of a bare time yields today's date, so the window and the target all fall
          ' on today before any day shift. For slot "02:00" with "10-20", the window runs from
          ' 01:50 to 02:20.
          Dim startTime As Date = Date.Parse(Me._prohibitedTime(i)).AddMinutes(-start)
          Dim finalTime As Date = Date.Parse(Me._prohibitedTime(i)).AddMinutes(final)
          '*** 日付変更をまたぐ時間
          If target.Subtract(startTime).Days > 0 Then
            ' For windows that cross midnight, the target is moved by a day. Slot "00:00" with
            ' "30-30" gives 23:30 yesterday to 00:30 today; a target of 23:50 today is more than a
            ' day after the start, so it becomes 23:50 yesterday and falls inside.
            target = target.AddDays(-1)
          ElseIf finalTime.Subtract(target).Days > 0 Then
            target = target.AddDays(1)
          End If
          ' Both ends are inclusive, and the first matching slot returns True.
          If startTime <= target AndAlso target <= finalTime Then Return True
        End If
      End If
    Next
    ' Reached when no slot matched, or every pair was 0-0 or missing.
    Return False
  End Function

#End Region

#Region " Schedule Methods "

  ''' <summary>
  ''' バックアップが実行するかどうかを判別
  ''' </summary>
  ''' <param name="target">取得時間</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function IsBackupRunnable(ByVal target As Date) As Boolean
    Dim result As Boolean = False
    Select Case Me.BackupScheduling
      Case Scheduling.Daily
        ' Daily needs only the hour and minute to match; seconds are not compared, so any moment
        ' inside the scheduled minute matches.
        If Me._backupSchedule(Scheduling.Daily).Hour = target.Hour AndAlso _
           Me._backupSchedule(Scheduling.Daily).Minute = target.Minute Then
          result = True
        End If
      Case Scheduling.Weekly
        ' Weekly compares No with DayOfWeek as an integer, so No 0 means Sunday and 6 means
        ' Saturday.
        If Me._backupSchedule(Scheduling.Weekly).No = CInt(target.DayOfWeek) AndAlso _
           Me._backupSchedule(Scheduling.Weekly).Hour = target.Hour AndAlso _
           Me._backupSchedule(Scheduling.Weekly).Minute = target.Minute Then
          result = True
        End If
      Case Scheduling.Monthly
        Dim no As Integer = Me._backupSchedule(Scheduling.Monthly).No
        ' Monthly clamps a day past the month's end to its last day, so a No of 31 fires on the
        ' 28th in a 28-day February and on the 30th in April.
        If no > Date.DaysInMonth(target.Year, target.Month) Then
          no = Date.DaysInMonth(target.Year, target.Month)
        End If
        If no = target.Day AndAlso _
           Me._backupSchedule(Scheduling.Monthly).Hour = target.Hour AndAlso _
           Me._backupSchedule(Scheduling.Monthly).Minute = target.Minute Then
          result = True
        End If
    End Select
    Return result
  End Function

  ''' <summary>
  ''' ダウンロードが実行するかどうかを判別
  ''' </summary>
  ''' <param name="target">取得時間</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function IsDownloadRunnable(ByVal target As Date) As Boolean
    Dim result As Boolean = False
    ' Same rules as IsBackupRunnable, applied to DownloadScheduling and _downloadSchedule.
    Select Case Me.DownloadScheduling
      Case Scheduling.Daily
        If Me._downloadSchedule(Scheduling.Daily).Hour = target.Hour AndAlso _
           Me._downloadSchedule(Scheduling.Daily).Minute = target.Minute Then
          result = True
        End If
      Case Scheduling.Weekly
        If Me._downloadSchedule(Scheduling.Weekly).No = CInt(target.DayOfWeek) AndAlso _
           Me._downloadSchedule(Scheduling.Weekly).Hour = target.Hour AndAlso _
           Me._downloadSchedule(Scheduling.Weekly).Minute = target.Minute Then
          result = True
        End If
      Case Scheduling.Monthly
        Dim no As Integer = Me._downloadSchedule(Scheduling.Monthly).No
        If no > Date.DaysInMonth(target.Year, target.Month) Then
          no = Date.DaysInMonth(target.Year, target.Month)
        End If
        If no = target.Day AndAlso _
           Me._downloadSchedule(Scheduling.Monthly).Hour = target.Hour AndAlso _
           Me._downloadSchedule(Scheduling.Monthly).Minute = target.Minute Then
          result = True
        End If
    End Select
    Return result
  End Function

#End Region

  ''' <summary>
  ''' バックアップ通知対象かどうかをチェックする
  ''' </summary>
  ''' <param name="target"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function IsBackupNotifiable(ByVal target As Date) As Boolean
    Dim result As Boolean = False
    Select Case Me.BackupScheduling
      Case Scheduling.Daily
        ' Daily is due once the elapsed days, fractional part included, reach _noticeDays. The
        ' test is inclusive: a last backup at 00:00 with _noticeDays 3 is due at 00:00 three days
        ' later.
        result = target.Subtract(Me._latestBackupTime).TotalDays >= Me._noticeDays
      Case Scheduling.Weekly
        ' Weekly and Monthly are due only strictly after the interval ends, unlike the inclusive
        ' Daily test.
        result = Date.Compare(target, Me._latestBackupTime.AddDays(Me._noticeWeek * 7)) > 0
      Case Scheduling.Monthly
        ' AddMonths keeps the day where it can and otherwise uses the month's last day, so a last
        ' run on the 31st plus one month lands on the last day of a shorter next month.
        result = Date.Compare(target, Me._latestBackupTime.AddMonths(Me._noticeMonth)) > 0
    End Select
    Return result
  End Function

  ''' <summary>
  ''' ダウンロード通知対象かどうかをチェックする
  ''' </summary>
  ''' <param name="target"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function IsDownloadNotifiable(ByVal target As Date) As Boolean
    Dim result As Boolean = False
    Select Case Me.DownloadScheduling
      Case Scheduling.Daily
        ' Mirrors IsBackupNotifiable using the download scheduling and latest download time; both
        ' checks share the same notice counts.
        result = target.Subtract(Me._latestDownloadTime).TotalDays >= Me._noticeDays
      Case Scheduling.Weekly
        result = Date.Compare(target, Me._latestDownloadTime.AddDays(Me._noticeWeek * 7)) > 0
      Case Scheduling.Monthly
        result = Date.Compare(target, Me._latestDownloadTime.AddMonths(Me._noticeMonth)) > 0
    End Select
    Return result
  End Function

  ''' <summary>
  ''' バックアップ、ダウンロードの時間を設定する
  ''' </summary>
  ''' <param name="parameter"></param>
  ''' <remarks></remarks>
  Public Sub SetDefaultSchedule(ByVal parameter As String)
    ' Arrays are reference types, so editing the entries through this list changes the backup and
    ' download schedule fields themselves.
    Dim schedule As New List(Of ScheduleEntity())
    schedule.Add(Me._backupSchedule)
    schedule.Add(Me._downloadSchedule)
    For Each items As ScheduleEntity() In schedule
      For i As Integer = 0 To items.Length - 1
        '*** 対象のオブジェクト、時間を文字列で取得
        Dim item As ScheduleEntity = items(i)
        ' The entry's current time as zero-padded "HH:mm". It is tested against every prohibited
        ' window and may be moved more than once.
        Dim value As String = item.ToString()
        '*** 更新禁止時間より後であればそのままの時間
        Dim times As String() = parameter.Split(","c)
        ' Builds windows the same way as IsProhibitedTime. Slot j pairs with the j-th
        ' "before-after" item of the parameter, empty slots and 0-0 pairs are skipped, and each
        ' item must contain a hyphen.
        For j As Integer = 0 To Me._prohibitedTime.Length - 1
          If String.IsNullOrEmpty(Me._prohibitedTime(j)) Then
            Continue For
          End If
          If times.Length - 1 >= j Then
            Dim values As String() = times(j).Split("-"c)
            Dim start As Integer = 0
            Integer.TryParse(values(0), start)
            Dim final As Integer = 0
            Integer.TryParse(values(1), final)
            If start <> 0 OrElse final <> 0 Then
              '*** ここに該当項目を取得
              Dim target As Date = Date.Parse(value)
              ' The target comes from the value as already moved, so a later window sees the time
              ' an earlier one produced.
              Dim startTime As Date = Date.Parse(Me._prohibitedTime(j)).AddMinutes(-start)
              Dim finalTime As Date = Date.Parse(Me._prohibitedTime(j)).AddMinutes(final)
              ' Same previous-day and next-day shifts as in IsProhibitedTime.
              If target.Subtract(startTime).Days > 0 Then
                target = target.AddDays(-1)
              ElseIf finalTime.Subtract(target).Days > 0 Then
                target = target.AddDays(1)
              End If
              If startTime <= target AndAlso target <= finalTime Then
                ' A time inside the window moves to one minute after its end; slot "00:00" with
                ' "0-30" turns a 00:00 entry into 00:31.
                value = finalTime.AddMinutes(1).ToString("HH:mm")
              End If
            End If
          End If
        Next
        ' Only changed entries are rewritten; comparing with the original string leaves untouched
        ' entries as they were.
        If item.ToString() <> value Then
          '*** 月間作成時刻が更新処理と重なる場合は１日遅らせる
          If i = Scheduling.Monthly AndAlso Me.DailyReport > value Then
            ' Applies only to the entry at the Monthly index, and only when the daily report time
            ' compares greater than the new time as a string; with an empty slot 1 it never fires.
            item.No += 1
            ' Day 31 becomes 32 and wraps to 1; a No of -1 becomes 0 and also wraps to 1.
            If item.No = 0 OrElse item.No > 31 Then item.No = 1
          End If
          ' Parse stores the new hour and minute; No keeps any change made above.
          item.Parse(value)
        End If
      Next
    Next
  End Sub

  ''' <summary>
  ''' 通知設定を取得
  ''' </summary>
  ''' <param name="parameter"></param>
  ''' <remarks></remarks>
  Public Sub SetNoticeSetting(ByVal parameter As String)
    Dim items As String() = parameter.Split(","c)
    ' Expects at least three comma-separated integers in days, weeks, months order, such as
    ' "3,1,1"; fewer items or a non-number throws.
    Me._noticeDays = Integer.Parse(items(0))
    Me._noticeWeek = Integer.Parse(items(1))
    Me._noticeMonth = Integer.Parse(items(2))
  End Sub

  Public Sub SetRomInformation(ByVal message As String)
    ' Splitting on CR and LF separately turns each CRLF into an extra empty item, which matches no
    ' prefix and is passed over.
    For Each item As String In message.Split(vbCrLf.ToCharArray)
      If item.StartsWith("[VERSION]", StringComparison.InvariantCultureIgnoreCase) Then
        ' The value is the second space-separated token, so "[VERSION] 1.23" stores "1.23". A
        ' matching line without a space throws, and a later matching line overwrites an earlier
        ' one.
        Me.Version = item.Split(" "c)(1)
        Continue For
      End If
      If item.StartsWith("[RELEASE]", StringComparison.InvariantCultureIgnoreCase) Then
        ' The release token is read with Date.Parse under the current culture, and a token it
        ' cannot parse throws.
        Me.Release = Date.Parse(item.Split(" "c)(1))
        Continue For
      End If
      If item.StartsWith("<VERSION>", StringComparison.InvariantCultureIgnoreCase) Then
        Me.Version = item.Split(" "c)(1)
        Continue For
      End If
      If item.StartsWith("<RELEASE>", StringComparison.InvariantCultureIgnoreCase) Then
        Me.Release = Date.Parse(item.Split(" "c)(1))
        Continue For
      End If
    Next
  End Sub

  Private Function ToDateTime(ByVal value As String) As Date
    Dim items() As String = value.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.TimeSeparator))
    Dim hour As Integer = CInt(items(0))
    Dim minute As Integer = CInt(items(1))
    Return New Date(2000, 1, 1, hour, minute, 0)
  End Function

  ''' <summary>
  ''' 任意のパラメータを取得
  ''' </summary>
  ''' <param name="key"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetParameter(ByVal key As String) As Object
    Dim result As Object = Nothing
    ' A missing key leaves result as Nothing, so callers cannot tell absence from a stored
    ' Nothing.
    Me._parameter.TryGetValue(key, result)
    Return result
  End Function

  ''' <summary>
  ''' 任意のパラメータを保持
  ''' </summary>
  ''' <param name="key"></param>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Public Sub SetParameter(ByVal key As String, ByVal value As Object)
    ' Adds a new key or overwrites an existing one, so each key holds at most one value.
    If Me._parameter.ContainsKey(key) Then
      Me._parameter(key) = value
    Else
      Me._parameter.Add(key, value)
    End If
  End Sub

  ''' <summary>
  ''' 複製作成
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shadows Function Clone() As ServerEntity
    ' Shadows the base Clone and returns the result of the inherited ShallowClone, typed as
    ' ServerEntity; ServerCollection.Clone calls this for every item.
    Return CType(MyBase.ShallowClone(), ServerEntity)
  End Function

#End Region

End Class
End Namespace
