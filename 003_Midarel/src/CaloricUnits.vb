''' <summary>
''' Two caloric units, Kwh and Btuh, numbered 0 and 1 implicitly.
''' </summary>
Public Enum CaloricUnits
  Kwh
  Btuh
End Enum
