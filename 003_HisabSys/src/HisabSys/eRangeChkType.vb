' Range checking options: which bounds to test, which comparison against minimum or maximum, and
' which span dates to restrict.
Namespace HisabSys
Public Enum eRangeChkType
    NoCheck
    IgnoreMinimum
    IgnoreMaximum
    BetweenMinMax
End Enum

Public Enum eRangeChkTyp
    NoCheck = 0
    BelowMinValue
    BelowMaxValue
    AboveMinValue
    AboveMaxValue
    BetweenMinMax
End Enum

Public Enum eSpanRestrict
    NoRestrict
    RestrictDate1
    RestrictDate2
    RestrictBothDates
End Enum
End Namespace
