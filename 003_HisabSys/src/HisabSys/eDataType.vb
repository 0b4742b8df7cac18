' Data type categories: strings, numbers, dates in MDB or SQL form, and true/false values.
Namespace HisabSys
Public Enum eDataType
    Strings
    Numeric
    DateMDB
    DateSQL
    TrueFalse
End Enum

End Namespace
