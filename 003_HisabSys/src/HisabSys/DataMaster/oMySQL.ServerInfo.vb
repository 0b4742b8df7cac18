' Holds shared oMySQL members: the failure marker used by Run and the fixed local server name.
Namespace HisabSys.DataMaster


Partial Public Class oMySQL

    Private Const NONQUERY_FAIL As Integer = -100

    Public Shared ReadOnly Property IsBusinessDb() As Boolean
        Get
            Return BusinessData.Master.DataBaseType = eDataBaseTyp.MySQL
        End Get
    End Property


    Public ReadOnly Property SERVER_NM() As String
        Get
            Return "localhost"
        End Get
    End Property


End Class


End Namespace
