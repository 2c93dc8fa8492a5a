''' <summary>
''' None is explicitly 0, and the other members count up from 1.
''' </summary>
Public Enum IOFunctions
  ''' <summary>
  ''' 未定义
  ''' </summary>
  None = 0

  ''' <summary>
  ''' 火災警報器
  ''' </summary>
  FireAlarm

  ''' <summary>
  ''' 电锁（建筑）
  ''' </summary>
  DoorLock

  ''' <summary>
  ''' 故障警报信号
  ''' </summary>
  FaultSignal

  ''' <summary>
  ''' 电力监视表
  ''' </summary>
  PowerMeter

  ''' <summary>
  ''' 計量パルス受信
  ''' </summary>
  Demand
End Enum
