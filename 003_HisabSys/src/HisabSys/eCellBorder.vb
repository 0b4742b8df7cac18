' Declares text case conversions and the cell border combinations to draw, from single sides
' through a full grid to corner and three-side sets.
Namespace HisabSys
Public Enum eTextCase
    None
    Proper
    Upper
    Lower
End Enum
Public Enum eCellBorder
    None
    Top
    Bottom
    Left
    Right
    TopBottom
    LeftRight
    Grid
    TopBottomLeft
    TopBottomRight
    FirstLeftRightAll

    LeftTop
    RightTop
    LeftBottom
    RightBottom
    LeftTopRight
    LeftBottomRight
End Enum
End Namespace
