''' <summary>
''' Diameter unit choice: Millimeter is 0 and Inch is 1 by declaration order.
''' </summary>
Public Enum DiameterUnits
  Millimeter
  Inch
End Enum
