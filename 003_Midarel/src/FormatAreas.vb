''' <summary>
''' Header is 1, Body 3 and Field 4, and the template lookups depend on these. Do not reorder.
''' </summary>
Public Enum FormatAreas

  ''' <summary>
  ''' 未定义
  ''' </summary>
  None

  ''' <summary>
  ''' 头部，包含标题和判断列等
  ''' </summary>
  Header

  ''' <summary>
  ''' 类型
  ''' </summary>
  Type

  ''' <summary>
  ''' 主体
  ''' </summary>
  Body

  ''' <summary>
  ''' 字段
  ''' </summary>
  ''' <remarks>覆盖范围包括头部和主体</remarks>
  Field

  ''' <summary>
  ''' SOURCE字段
  ''' </summary>
  Source

  ''' <summary>
  ''' 尾部字段
  ''' </summary>
  Footer
End Enum
