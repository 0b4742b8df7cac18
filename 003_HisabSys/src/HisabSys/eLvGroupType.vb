' List view grouping: none, one fixed column, one selectable column, or several fixed columns.
Namespace HisabSys
Public Enum eLvGroupType
    None
    SingleFixedColumnGrouping
    SingleSelectableColumnGrouping
    MultiFixedColumnsGrouping
End Enum
End Namespace
