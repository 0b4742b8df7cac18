' Export formats, None at 0, then Excel variants, CSV, text, HTML, PDF and Word.
Namespace HisabSys
Public Enum eExport
    None = 0
    Excel2007
    Excel97_2003
    CSV
    CsvDos
    Text
    TextUnicode
    Html
    PDF
    Word
End Enum
End Namespace
