Namespace HisabSys.DataManager
''' <summary>
''' Data access definition for MySQL. With bBusiness the business master is set up on the same
''' server with the same user, database and password.
''' </summary>
Public Class MySQL
    Inherits DBDefination

    Public Sub New(userId As String, dataBaseNm As String, pwd As String, Optional bBusiness As Boolean = False)
        MyBase.New(eDataBaseTyp.MySQL, userId, dataBaseNm, pwd)
        If bBusiness Then BusinessData.Master.InitServer(SystemData.Master.z_code, eDataBaseTyp.MySQL, userId, dataBaseNm, pwd)
    End Sub
End Class
End Namespace
