' Wallpaper placement: stretched, centered, or tiled.
Namespace HisabSys
Public Enum eWallpaperPosition
    Stretch
    Center
    Tile
End Enum
End Namespace
