Namespace HisabSys.ZENVAREX
''' <summary>
''' Column positions in a report layout grid row: cell 0 holds the row kind ("LINE",
''' "BANKLINE" ...), then the key, its caption, alignment, font, print position and the sum flag.
''' </summary>
Public Enum ColIndx
    key = 1
    prop = 2
    Align = 3
    font = 4
    CPOS = 5
    is_sum = 6
End Enum
End Namespace
