' Enumerates drawable shapes: ellipse, rectangle and six triangle orientations, numbered 0 to 7.
Namespace HisabSys.ZENVAREX
Public Enum eShape
    Ellipse = 0
    Rectangle = 1
    TriangleUp = 2
    TriangleDown = 3
    TriangleLeft = 4
    TriangleRight = 5
    TriangleBottomLeft = 6
    TriangleBottomRight = 7
End Enum

End Namespace
