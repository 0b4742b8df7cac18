' Registration states, with TrialExpired at -1, Trial 0, Registered 1 and Free 2.
Namespace HisabSys
Public Enum eAuthoRegStatus
    Trial = 0
    TrialExpired = -1
    Registered = 1
    Free = 2
End Enum
End Namespace
