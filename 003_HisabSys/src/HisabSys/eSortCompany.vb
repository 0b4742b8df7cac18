' Company sort order: by code or by name.
Namespace HisabSys
Public Enum eSortCompany
    Code
    Name
End Enum
End Namespace
