''' <summary>
''' 指定报表种类
''' </summary>
Public Enum ReportType
  ''' <summary>
  ''' 未定义
  ''' </summary>
  None

  ''' <summary>
  ''' 日报
  ''' </summary>
  Daily

  ''' <summary>
  ''' 月报
  ''' </summary>
  Monthly
End Enum
