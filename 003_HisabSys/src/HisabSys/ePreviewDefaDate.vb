' Default preview date ranges pairing a default or opening start with a default or close end.
Namespace HisabSys
Public Enum ePreviewDefaDate
    PreviewDateDefaultToDefault
    PreviewDateDefaultToGvTrnClose
    PreviewDateOpenToDefault
    PreviewDateOpenToGvTrnClose
End Enum
End Namespace
