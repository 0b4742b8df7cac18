' Grid line display: none, both directions, vertical only, or horizontal only.
Namespace HisabSys
Public Enum eGridDisplay
    None = 0
    Both
    Vertical
    Horizontal
End Enum
End Namespace
