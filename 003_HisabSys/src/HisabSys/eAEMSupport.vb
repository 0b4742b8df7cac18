' Levels of support a control offers: none, normal, inverse, or add-only.
Namespace HisabSys
Public Enum eAEMSupport
    NoSupport
    Support
    SupportInverse
    AddOnlySupport
End Enum
End Namespace
