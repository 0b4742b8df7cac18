' Preview zoom presets; values are ordinals, so z500 is 1 and z10 is 8, not percentages.
Namespace HisabSys
Public Enum ePreviewZoom
    Auto = 0
    z500
    z200
    z150
    z100
    z75
    z50
    z25
    z10
End Enum
End Namespace
