Imports HisabSys

Namespace HisabGstES
    ''' <summary>
    ''' The program's start: hands the settings of Hisab GST to the framework and submits them,
    ''' which runs the licence and trial checks, the login and the company open.
    ''' </summary>
    Public Class MainSql
        Friend Const s_go As String = "<security-code>"

        Public Shared Sub Config()
            Dim go As New HisabSys.Config.Init(s_go)
            With go
                .SetProductName(SystemData.Master.HisabHome, "Hisab GST")
                .SetAuthentication(eAuthoringMode.HisabKeyGen, "20271231", "<KEY_VALUE>")
                .SetAppLockData("HisabGSTV1.NET.4.5.2", "PUT-APP-LOCK-PASSWORD-HERE", 56478)
                .SetSysDatabaseType(eDataBaseTyp.SQLServer)
                .SetBusinessServer(eDataBaseTyp.SQLServer, "hisab")
                .Submit(True, True, True)
            End With
        End Sub
    End Class
End Namespace
