''' <summary>
''' Five prohibited items, Fixed through CopyLogFile, numbered 0 to 4 by order.
''' </summary>
Public Enum Prohibited
  Fixed
  DailyReport
  BackupDB
  CFRam
  CopyLogFile
End Enum
