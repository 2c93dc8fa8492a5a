''' <summary>
''' Each option is a separate bit and can be combined. For example, Duct Or Heater is 5.
''' </summary>
<Flags()>
Public Enum ModelOptions

  ''' <summary>
  ''' No Information.
  ''' </summary>
  None = 0

  ''' <summary>
  ''' 未定义
  ''' </summary>
  Duct = 1

  ''' <summary>
  ''' 未定义
  ''' </summary>
  Pmv = 2

  ''' <summary>
  ''' Gray/Blank Cover，不进行输出
  ''' </summary>
  Heater = 4

End Enum
