' Skin choices: none, default, theme, or separate.
Namespace HisabSys
Public Enum eSkin
    None = 0
    [Default]
    Theme
    Separate
End Enum
End Namespace
