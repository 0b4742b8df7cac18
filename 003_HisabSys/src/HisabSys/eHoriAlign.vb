' Horizontal alignment: Left 0, Center 1, Right 2.
Namespace HisabSys
Public Enum eHoriAlign
    Left = 0
    Center
    Right
End Enum
End Namespace
