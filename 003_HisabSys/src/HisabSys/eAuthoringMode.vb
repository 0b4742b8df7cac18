' Authorization modes numbered 0 to 2, with CompleteFree set apart at 100.
Namespace HisabSys
Public Enum eAuthoringMode
    CompleteFree = 100
    SkipAuthorization = 0
    SolarMimic = 1
    HisabKeyGen = 2
End Enum
End Namespace
