''' <summary>
''' Void is 0 and is the default. The rest count up in declaration order.
''' </summary>
Public Enum EnergyMonitorings
  ''' <summary>
  ''' 有効（容量デマンド方式+運転時間）
  ''' </summary>
  Void

  ''' <summary>
  ''' 有効（容量デマンド方式）
  ''' </summary>
  VoidWithCapacityDemand

  ''' <summary>
  ''' 有効（運転時間方式）
  ''' </summary>
  VoidWithOperationHours
End Enum
