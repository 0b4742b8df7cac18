' Lists zoom choices: actual size, full page, page width, two pages, or a custom zoom, numbered 0
' to 4.
Namespace HisabSys
Friend Enum ZoomMode
    ActualSize = 0
    FullPage = 1
    PageWidth = 2
    TwoPages = 3
    Custom = 4
End Enum
End Namespace
