' Fill choices (solid, linear gradient, path gradient, none) and the linear gradient brush
' variants.
Namespace HisabSys
Public Enum eFillType
    Solid = 0
    GradientLinear
    GradientPath
    None
End Enum

Public Enum eLinearBrushType
    GradientLinear = 0
    GradientRotation
End Enum
End Namespace
