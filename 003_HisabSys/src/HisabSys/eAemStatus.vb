' Add and edit states: NormalNutral is 1, ClickAdd and ClickEdit follow as 2 and 3, NoSupport is
' -1.
Namespace HisabSys
Public Enum eAemStatus
    NormalNutral = 1
    ClickAdd
    ClickEdit
    NoSupport = -1
End Enum
End Namespace
