''' <summary>
''' Lists the two highlight styles, CellTint and NumberBadge, as enumeration values.
''' </summary>
Public Enum HighlightStyle
    CellTint
    NumberBadge
End Enum
