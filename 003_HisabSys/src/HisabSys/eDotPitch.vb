' Printer character pitches of 10, 12, 15 and 17 characters per inch, numbered 0 to 3.
Namespace HisabSys
Public Enum eDotPitch
    CPI10 = 0
    CPI12
    CPI15
    CPI17
End Enum
End Namespace
