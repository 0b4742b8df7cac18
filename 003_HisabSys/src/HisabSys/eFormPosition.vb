' Form placement: centered, manual, or below one of several menu, status or title bars.
Namespace HisabSys
Public Enum eFormPosition
    Center
    Manual
    BelowHisabMenuBar
    BelowHisabMenu2Times
    BelowHisabStatusBar
    BelowHisabTitleBar
End Enum
End Namespace
