' Preset page margins from normal to zero, numbered 0 to 4.
Namespace HisabSys
Public Enum ePageMargins
    Normal = 0
    Narrow
    Moderate
    Wide
    Zero
End Enum
End Namespace
