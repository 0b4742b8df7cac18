Namespace HisabSys.DataManager
''' <summary>
''' Data access definition for an MS Access data file. With bBusiness the business master is set
''' to the same file and password.
''' </summary>
Public Class MDB
    Inherits DBDefination

    Public Sub New(dataPath As String, dataFileNm As String, pwd As String, Optional bBusiness As Boolean = False)
        MyBase.New(eDataBaseTyp.MDB, dataPath, dataFileNm, pwd)
        If bBusiness Then
            BusinessData.Master.Init(SystemData.Master.z_code, eDataBaseTyp.MDB, dataFileNm, pwd)
            BusinessData.Master.SetDataPath(SystemData.Master.z_code, dataPath)
        End If
    End Sub
End Class
End Namespace
