' Trial check results: not applicable, first run, error, blacklisted, time remaining, expired.
Namespace HisabSys
Friend Enum eTrialStatus
    NA
    First
    [Error]
    BlackListed
    TrialRemain
    Expired
End Enum
End Namespace
