' Column header image layouts: stretched, filling the cell, a single aligned image, or tiled.
Namespace HisabSys
Public Enum eColHeadImageAlignments
    Stretch = 0
    FillCell
    SingleCentered
    SingleLeft
    SingleRight
    Tile
End Enum
End Namespace
