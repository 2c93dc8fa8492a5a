''' <summary>
''' TableManager writes this name, And or Or, between WHERE conditions.
''' </summary>
Public Enum OperatorType
  [And]
  [Or]
End Enum
