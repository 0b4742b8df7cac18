' Chooses whether colors come from system settings or from custom values.
Namespace HisabSys
Public Enum eColorSourceMode
    System = 0
    Custom
End Enum
End Namespace
