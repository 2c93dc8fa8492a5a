' Stand-in for GrapeCity.Win.ElTabelle (a grid control product, not to be had): the sheet data and
' sort order that PreviewWindow's designer sets on its sheet.
<Serializable()>
Public Class SheetData
End Class

Public Enum SortOrder
    Ascending
    Descending
End Enum
