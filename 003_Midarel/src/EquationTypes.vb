''' <summary>
''' Equation kinds, with None as 0 and A1 through D1 as 1 to 8.
''' </summary>
Public Enum EquationTypes
  None
  A1
  A2
  A3
  B1
  B2
  B3
  C1
  D1
End Enum
