''' <summary>
''' Four divide modes, numbered 0 through 3 implicitly in declaration order.
''' </summary>
Public Enum DivideTypes
  IncludingHeater
  ProportionalPower
  Equality
  NotIncludingHeater
End Enum
