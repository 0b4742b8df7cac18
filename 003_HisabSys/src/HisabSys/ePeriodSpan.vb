' Date span choices for a view, bounded by open, close, default or two chosen dates.
Namespace HisabSys
Public Enum ePeriodSpan
    NoViewPeriod
    OpenToClose
    DefaultToDefault
    OpenToDefault
    DefaultToClose
    UptoDefault
    UptoClose
    Dt1ToDt2
End Enum
End Namespace
