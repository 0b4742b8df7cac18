' Tab advancing choices: Auto at 0, then [Single] and [Double], bracketed because they are type
' keywords.
Namespace HisabSys
Public Enum eNextByTab
    Auto = 0
    [Single]
    [Double]
End Enum
End Namespace
