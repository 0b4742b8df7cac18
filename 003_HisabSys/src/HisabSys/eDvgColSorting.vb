' Grid column sorting: off or on, for all columns or only for listed ones.
Namespace HisabSys
Public Enum eDvgColSorting
    NoSortAllCols
    NoSortByList
    SortAllCols
    SortByList
End Enum
End Namespace
