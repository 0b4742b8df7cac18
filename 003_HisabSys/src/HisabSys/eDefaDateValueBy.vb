' Sources for a default date value: now, a default, any date, or null.
Namespace HisabSys
Public Enum eDefaDateValueBy
    Now
    [Default]
    Any
    Null
End Enum

End Namespace
