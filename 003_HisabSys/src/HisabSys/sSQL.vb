' Holds the four clauses of a simple SELECT, joins them in GetSql and runs the text on SQL Server,
' MySQL or, for any other type, the MDB helper.
Namespace HisabSys
Public Structure sSQL
    Dim SELECTc As String
    Dim FROMc As String
    Dim WHEREc As String
    Dim ORDER_BY As String
    Public Function GetSql() As String
        ' WHEREc and ORDER_BY must not be Nothing, because Length is read on both; empty ones drop
        ' their keyword, so "a" and "t" give "SELECT a FROM t ".
        Return "SELECT " & SELECTc & " FROM " & FROMc & IIf(WHEREc.Length > 0, " WHERE ", "") & WHEREc & IIf(ORDER_BY.Length > 0, " ORDER BY ", "") & ORDER_BY & " "
    End Function
#Region "ExecuteQuery"


    Public Function Run() As DataTable
        ' Uses the database type and connection string from BusinessData.Master.
        Return Run(BusinessData.Master.DataBaseType, BusinessData.Master.ConnString)
    End Function
    Public Function Run(dataBaseTyp As eDataBaseTyp, ConString As String) As DataTable
        Select Case dataBaseTyp
            Case eDataBaseTyp.SQLServer
                Return DataMaster.oSQL.openQuery(GetSql, ConString, Nothing, -100)
            Case eDataBaseTyp.MySQL
                Return DataMaster.oMySQL.openQuery(GetSql, ConString)
            Case Else
                Return DataMaster.oMDB.openQuery(GetSql, ConString, Nothing)
        End Select
    End Function

#End Region
End Structure
End Namespace
