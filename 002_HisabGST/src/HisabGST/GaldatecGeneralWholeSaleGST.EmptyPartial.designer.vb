Namespace HisabGST
Partial Class GaldatecGeneralWholeSaleGST
    Inherits HisabSys.oFormBase

End Class
End Namespace
