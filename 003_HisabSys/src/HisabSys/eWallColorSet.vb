' Selects which wallpaper fill color to use: FillColor, or FillColorA, B or C.
Namespace HisabSys
Public Enum eWallColorSet
    FillColor
    FillColorA
    FillColorB
    FillColorC
End Enum
End Namespace
