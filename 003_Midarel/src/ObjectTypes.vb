''' <summary>
''' File is 0 and is the default. Table is 1.
''' </summary>
Public Enum ObjectTypes
  ''' <summary>
  ''' 文件
  ''' </summary>
  File

  ''' <summary>
  ''' 数据表
  ''' </summary>
  Table
End Enum
