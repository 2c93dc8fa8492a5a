''' <summary>
''' Each member is a separate bit, so operations combine. For example, Zip Or Convert is &amp;H5.
''' </summary>
<Flags()>
Public Enum FileOperation

  ''' <summary>
  ''' Nothing
  ''' </summary>
  None = 0

  ''' <summary>
  ''' 压缩
  ''' </summary>
  Zip = &H1

  ''' <summary>
  ''' 解压缩
  ''' </summary>
  UnZip = &H2

  ''' <summary>
  ''' 转换
  ''' </summary>
  Convert = &H4

  ''' <summary>
  ''' 删除
  ''' </summary>
  Delete = &H8

  ''' <summary>
  ''' 检查
  ''' </summary>
  Check = &H10

  ''' <summary>
  ''' 移动
  ''' </summary>
  Move = &H20

  ''' <summary>
  ''' 重命名
  ''' </summary>
  Rename = &H40
End Enum
