''' <summary>
''' Lists four export choices (Template, All, Country, City), numbered 0 to 3 by default.
''' </summary>
Public Enum ExportSetting
    Template
    All
    Country
    City
End Enum
