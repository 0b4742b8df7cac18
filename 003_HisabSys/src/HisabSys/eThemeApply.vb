' Whether a theme is applied: None is 0, Theme is 1.
Namespace HisabSys
Public Enum eThemeApply
    None = 0
    Theme = 1
End Enum
End Namespace
