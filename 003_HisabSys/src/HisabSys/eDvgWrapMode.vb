' Grid column text wrapping: off or on, for all columns or only for listed ones.
Namespace HisabSys
Public Enum eDvgWrapMode
    NoWrapAllCols
    NoWrapByList
    WrapAllCols
    WrapByList
End Enum

End Namespace
