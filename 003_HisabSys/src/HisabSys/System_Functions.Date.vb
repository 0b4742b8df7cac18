' Exposes the shared Dates null-date check as an oLIB function.
Namespace HisabSys
Partial Public Class oLIB

    Public Shared Function isNullDate(ByVal dt1 As DateTime) As Boolean
        Return Dates.IsNullDate(dt1)
    End Function

End Class
End Namespace
