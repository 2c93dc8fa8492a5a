''' <summary>
''' NotAllowed is 0, so a default value denies permission.
''' </summary>
Public Enum Permissions
  ''' <summary>
  ''' 不许可
  ''' </summary>
  NotAllowed

  ''' <summary>
  ''' 许可
  ''' </summary>
  Allowed
End Enum
