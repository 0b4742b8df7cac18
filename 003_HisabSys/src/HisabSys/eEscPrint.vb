' Printer text styles: normal, enlarged, compressed, bold, italics, underline.
Namespace HisabSys
Public Enum eEscPrint
    Normal
    Enlarged
    Compressed
    Bold
    Italics
    Underline
End Enum
End Namespace
