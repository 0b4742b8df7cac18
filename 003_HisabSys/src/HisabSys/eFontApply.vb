' Chooses which grid font to set: default cells, column headers, or row headers.
Namespace HisabSys
Public Enum eFontApply
    GridDefaultFont = 0
    ColHeaderFont
    RowHeaderFont
End Enum
End Namespace
