' Border clipping choices: None, ByGp or ByRegion, numbered 0 to 2.
Namespace HisabSys
Public Enum eClipBorder
    None = 0
    ByGp
    ByRegion
End Enum
End Namespace
