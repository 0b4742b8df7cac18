Namespace HisabSys
Partial Public Class oLIB


End Class
End Namespace
