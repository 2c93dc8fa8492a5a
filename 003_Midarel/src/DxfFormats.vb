''' <summary>
''' DXF format choices whose values, 512 and 1024, are set explicitly.
''' </summary>
Public Enum DxfFormats
  DefaultLimit = 512
  Version14 = 1024
End Enum
