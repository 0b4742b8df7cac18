' Yes/no answer with No as 0 and Yes as 1.
Namespace HisabSys
Public Enum eYesNoANS
    No = 0
    Yes = 1
End Enum
End Namespace
