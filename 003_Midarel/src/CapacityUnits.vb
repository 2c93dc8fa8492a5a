''' <summary>
''' Two capacity units, Kw and Btu, numbered 0 and 1 implicitly.
''' </summary>
Public Enum CapacityUnits
  Kw
  Btu
End Enum
