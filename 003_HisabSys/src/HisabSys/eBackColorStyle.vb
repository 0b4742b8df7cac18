' Background painting choices: a back color, transparent, or fully transparent.
Namespace HisabSys
Public Enum eBackColorStyle
    BackColor = 0
    Transparent
    FullTransparent
End Enum
End Namespace
