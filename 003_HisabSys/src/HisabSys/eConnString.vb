' Connection string kinds, numbered from 1 for User through 7 for BussinessCatalog.
Namespace HisabSys
Public Enum eConnString
    User = 1
    Company
    MasterOrLogin
    MasterBusiness
    Bussiness
    BussinessOrData
    BussinessCatalog
End Enum
End Namespace
