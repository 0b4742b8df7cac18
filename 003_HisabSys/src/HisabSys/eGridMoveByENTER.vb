' What the Enter key does in a grid: move to the next row, stay, or move across columns.
Namespace HisabSys
Public Enum eGridMoveByENTER
    NextRow
    NoNextRow
    NextColToNoNextRow
    NextColToHome
    NextColToNexRowHome
End Enum
End Namespace
