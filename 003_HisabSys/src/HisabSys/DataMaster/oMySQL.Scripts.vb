' Produces MySQL DDL text without running it: a CREATE DATABASE statement and the CREATE TABLE for
' the user table in the master schema.
Imports System.Data.Odbc

Namespace HisabSys.DataMaster

Partial Public Class oMySQL
#Region "Scripting"
    Public NotInheritable Class Scripts
        ''' <summary>
        ''' The backtick quotes identifiers the MySQL way: dbName shop gives CREATE DATABASE `shop`,
        ''' and an empty name gives an empty string.
        ''' </summary>
        Private Const SEPA As String = "`"

        Public Shared Function CreateDatabase(ByVal dbName As String) As String
            CreateDatabase = ""
            If dbName.Length > 0 Then _
               CreateDatabase = "CREATE DATABASE " + SEPA + dbName + SEPA
        End Function



        Friend Shared Function CreateUsrTableInMasterDb() As String
            Dim cSql As String
            Dim tblNm As String = SystemData.Master.UserData.TableName
            ' Falls back to usr when no user table name is configured.
            If tblNm.Length = 0 Then tblNm = "usr"

            cSql = "CREATE TABLE `master`.`" + tblNm + "` (" + vbCrLf
            cSql += "`user_id` INT(3) NOT NULL AUTO_INCREMENT," + vbCrLf
            cSql += "`char_id` VARCHAR(3) NOT NULL," + vbCrLf
            cSql += "`user_gr` INT(1) NOT NULL," + vbCrLf
            cSql += "`user_name` VARCHAR(10) NOT NULL," + vbCrLf
            cSql += "`pass` VARCHAR(10) NULL," + vbCrLf
            cSql += "`hGUID` VARCHAR(36) NULL," + vbCrLf
            cSql += "PRIMARY KEY (`user_id`) " + vbCrLf + ") "
            Return cSql
        End Function

    End Class
#End Region


End Class
End Namespace
