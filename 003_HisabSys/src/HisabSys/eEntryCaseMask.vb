' Letter case enforced on entry: unchanged, upper, lower, or proper case by sentence or by word.
Namespace HisabSys
Public Enum eEntryCaseMask
    Normal
    UpperCaseOnly
    LowerCaseOnly
    ProperCaseSentence
    ProperCaseWords
End Enum
End Namespace
