' Border styles: none, custom, fixed single line, or fixed three-dimensional.
Namespace HisabSys
Public Enum eBorderStyle
    None = 0
    Custom
    FixedSingle
    Fixed3D
End Enum

End Namespace
