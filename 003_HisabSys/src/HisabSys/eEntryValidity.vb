' Entry validation checks numbered 0 to 7, with NegativeNos set apart at -4.
Namespace HisabSys
Public Enum eEntryValidity
    None = 0
    ValidCharacters
    InvalidCharacters
    Letters
    Numbers
    Integers
    DateDDMMYY
    DateDDMMYYYY

    NegativeNos = -4
End Enum
End Namespace
