' Restricts typed characters to integers, numbers, letters, or a single letter case.
Namespace HisabSys
Public Enum eEntryRestrict
    None = 0
    IntegerOnly
    DecimalOrIntOnly
    CharactersOnly
    UppercaseOnly
    LowercaseOnly
End Enum
End Namespace
