''' <summary>
''' Other is 0, so an unset value means a country other than Japan.
''' </summary>
Public Enum CountryTypes
  ''' <summary>
  ''' 其它国家地区
  ''' </summary>
  Other

  ''' <summary>
  ''' 日本
  ''' </summary>
  Japan
End Enum
