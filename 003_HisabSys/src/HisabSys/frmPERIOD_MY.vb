Namespace HisabSys
Partial Class frmPERIOD_MY

End Class
End Namespace
