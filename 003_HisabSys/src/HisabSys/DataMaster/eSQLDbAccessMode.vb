' Lists SQL database access modes, with Invalid at -1 and MULTI_USER through RESTRICTED_USER
' numbered 0 to 2.
Namespace HisabSys.DataMaster
Friend Enum eSQLDbAccessMode
    Invalid = -1
    MULTI_USER = 0
    SINGLE_USER
    RESTRICTED_USER
End Enum
End Namespace
