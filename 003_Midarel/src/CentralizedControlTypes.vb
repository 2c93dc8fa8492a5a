''' <summary>
''' NotAllowed is 0, so a default value means central control is not allowed.
''' </summary>
Public Enum CentralizedControlTypes
  ''' <summary>
  ''' 集中制御否
  ''' </summary>
  NotAllowed

  ''' <summary>
  ''' 集中制御可
  ''' </summary>
  Allowed

  ''' <summary>
  ''' 集中制御パターン2
  ''' </summary>
  Pattern2

  ''' <summary>
  ''' 集中制御パターン3
  ''' </summary>
  Pattern3
End Enum
