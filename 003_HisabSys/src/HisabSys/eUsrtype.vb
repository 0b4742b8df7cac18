' User groups (1 to 3, with InvalidUser at -1) and the user detail fields that can be read.
Namespace HisabSys
Public Enum eUsrGROUP
    OperatorUser = 1
    SystemUser
    DeveloperUser
    InvalidUser = -1
End Enum

Public Enum eUsrInfoTYP
    UsrGroup = 0
    UsrIDn
    UsrIDc
    UsrGUID
    Pwd
End Enum
End Namespace
