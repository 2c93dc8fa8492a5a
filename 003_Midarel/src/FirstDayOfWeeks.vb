''' <summary>
''' First-day-of-week choice: None is 0, Sunday 1, Monday 2 by order.
''' </summary>
Public Enum FirstDayOfWeeks
  None
  Sunday
  Monday
End Enum
