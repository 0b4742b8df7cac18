' Names three output targets for report lines: a printer port, a file, or a table.
Option Strict On
Option Explicit On

Namespace HisabSys.Reports

Public Enum eLinesTyp
    Lpt = 0
    File
    Table
End Enum

End Namespace
