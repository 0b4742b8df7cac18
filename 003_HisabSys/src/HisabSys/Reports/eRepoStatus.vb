Namespace HisabSys
''' <summary>
''' Outcome of a report function: NA (nothing made, the starting value) or Success.
''' </summary>
Public Enum eRepoStatus
    NA = 0
    Success
End Enum
End Namespace
