' Open, create and close outcome codes; NoSuccess is -1, so UnableToOpen is 0 and CloseWithSuccess
' is 6.
Namespace HisabSys
Public Enum eCoOpenSTATUS
    NoSuccess = -1
    UnableToOpen
    OpenWithSuccess
    NewCreating
    NewCreated
    UnableToCreate
    Reopen
    CloseWithSuccess
End Enum
End Namespace
