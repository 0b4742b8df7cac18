' Preview page layouts: one, two, three, four or six pages, or custom.
Namespace HisabSys
Public Enum ePreviewPages
    OnePage = 0
    TwoPages
    ThreePages
    FourPages
    SixPages
    Custom
End Enum
End Namespace
