' Selects which company detail to read, such as name, dates, period, password or code.
Namespace HisabSys
Public Enum eCompanyInfoTYP
    CoName = 0
    OpenDt
    CloseDt
    CoPeriod
    Pwd
    CoCode
    NamePeriod
End Enum
End Namespace
