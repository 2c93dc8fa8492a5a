''' <summary>
''' The values are not contiguous (0, 1, 3, 5), and stored numbers depend on these exact values.
''' </summary>
Public Enum BuildingTypes
  ''' <summary>
  ''' 新筑
  ''' </summary>
  NewConstruction = 0

  ''' <summary>
  ''' 既筑
  ''' </summary>
  Established = 1

  ''' <summary>
  ''' 更新
  ''' </summary>
  Replacement = 3

  ''' <summary>
  ''' 増設
  ''' </summary>
  Expansion = 5
End Enum
