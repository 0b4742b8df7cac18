' Supplies audit values for saving records. Each read formats the current clock time through Dates
' for a database type (MDB unless one is given), or returns the signed-in user's id or GUID from
' SystemData, so the values are computed fresh on every access.
Imports System.ComponentModel
Namespace HisabSys
Partial Public Class oLIB

    Public Shared ReadOnly Property update_date As String
        Get
            Return Dates.ToSave(Now, eDataBaseTyp.MDB)
        End Get
    End Property

    Public Shared ReadOnly Property update_time As String
        Get
            Return Dates.ToSaveTime(Now, eDataBaseTyp.MDB)
        End Get
    End Property

    Public Shared ReadOnly Property update_time(ByVal dbTyp As eDataBaseTyp) As String
        Get
            Return Dates.ToSaveTime(Now, dbTyp)
        End Get
    End Property

    Public Shared ReadOnly Property update_by As String
        Get
            Return SystemData.User.Master.CurUserIDn
        End Get
    End Property

    Public Shared ReadOnly Property update_byGUID As String
        Get
            Return SystemData.User.Master.Info.GUID
        End Get
    End Property

End Class
End Namespace
