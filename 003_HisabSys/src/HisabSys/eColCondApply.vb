' Describes grid conditions: where a match applies, which comparison or test to run, and whether a
' prefix or suffix is added.
Namespace HisabSys
Public Enum eDGVCondApply
    Cell
    Row
    List
    CellList
End Enum

Public Enum eDGVCondOperator
    Equal = 0
    Less
    LessEqual
    Greater
    GreaterEqual
    NotEqual
    Empty
    NotEmpty
    IsOddNumber
    IsEvenNumber
End Enum

Public Enum eDGVCondPrefSuf
    None = 0
    Prefix
    Suffix
End Enum
End Namespace
