' Page number positions at the top or bottom, from left to right, and the automatic counter
' display modes.
Namespace HisabSys
Public Enum eAutoPgnoAlign
    TopLeft = 0
    TopCenter
    TopRight
    BottomLeft
    BottomCenter
    BottomRight
End Enum
Public Enum eShowAutoCounter
    None = 0
    Original
    Details
    Divided

End Enum
End Namespace
