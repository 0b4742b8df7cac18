' Tells whether list view info concerns nothing, a column, or an item.
Namespace HisabSys
Public Enum eLvInfo
    NA = 0
    Column
    Item
End Enum
End Namespace
