' Builds SQL text from table names, field names and values, and runs it against SQL Server, or
' returns it as script text for the caller to run. Run deletes the current record of a
' BindingSource by its key, reads single values, counts rows, checks whether values exist and
' opens data readers. Scripts writes copy statements between databases and tables, database and
' fixed-table creation scripts, and CREATE TABLE text rebuilt from column schema rows. That
' rebuilt text is also compared to test whether two tables match and searched for timestamp
' columns. Overloads taking an eConnString resolve it through oLIB.GetConnString and hand off to
' the string overload, and most errors end in a message box or are swallowed rather than thrown.
#Region "Option"
Option Explicit On
#End Region


Imports System.Data.SqlClient
Imports System.Data

Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL

    Partial Public NotInheritable Class Run
        ''' <summary>
        ''' delete command for bindingsource's current record based of given keyfield
        ''' </summary>
        ''' <returns> count of record deleted </returns>
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String, ByVal connString As String) As Int32
            ' Returns 0 when nothing is deleted. Otherwise the result comes from the overload that
            ' takes a table name and a WHERE text.
            Dim n As Int32 = 0
            ' An empty BindingSource has no current row, so no query is built and 0 is returned.
            If oBS.Count > 0 Then
                Dim cWhere As String
                Dim cFldVal As String = ""
                Dim oFldVal As Object
                ' Reads the key column of the current row late-bound. The value's runtime type
                ' then decides how it is written into the WHERE text.
                oFldVal = oBS.Current.Item(cKeyFld)
                Dim [cType] As String = oFldVal.GetType.ToString
                ' The case is chosen by the full type name. Strings, Guids and dates are passed
                ' through oLIB.Strings.ToSave, while every other type goes in as bare text.
                Select Case [cType]
                    Case "System.String"
                        cFldVal = oLIB.Strings.ToSave(oFldVal)
                    Case "System.Guid"
                        cFldVal = oLIB.Strings.ToSave(oFldVal.ToString)
                    Case "System.DateTime"
                        ' Uses a fixed pattern with the invariant culture, so the date text is the
                        ' same whatever the machine's regional settings.
                        cFldVal = oLIB.Strings.ToSave(CDate(oFldVal).ToString("yyyy-MM-ddTHH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture))
                    Case Else
                        ' Numbers and any other type use ToString, trimmed. An Int32 key of 42
                        ' becomes "42".
                        cFldVal = oFldVal.ToString.Trim
                End Select
                ' With key field "Id" and value 42 this gives "Id =42".
                cWhere = cKeyFld + " =" + cFldVal
                ' The table name is the data source's ToString, which for a DataTable source is
                ' its TableName.
                n = DeleteCommand(oBS.DataSource.ToString, cWhere, connString)
            End If
            Return n
        End Function
        ''' <summary>
        ''' Uses the shared DataConnectionString.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource, ByVal cKeyFld As String) As Int32
            Return DeleteCommand(oBS, cKeyFld, DataConnectionString)
        End Function
        ''' <summary>
        ''' The key field is read from the DataTable's extended properties. When none is recorded, 0
        ''' is returned and no delete runs.
        ''' </summary>
        Public Shared Function DeleteCommand(ByVal oBS As BindingSource) As Int32
            Dim oDt As DataTable = CommonAll.GetDataTableFromBs(oBS)
            Dim cKeyFld As String = ""
            cKeyFld = DExtendedProps.GetProperties(oDt, eDataTableExtendedProperties.KeyField)
            If cKeyFld <> "" Then
                Return DeleteCommand(oBS, cKeyFld, DataConnectionString)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Resolves the enum to a connection string and hands off to the string overload.
        ''' </summary>
        Public Shared Function Scalar(ByVal sql As String, ByVal eConString As eConnString) As Object
            Return Scalar(sql, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Returns Nothing when the connection can't be opened, the query finds no row, or any
        ''' error occurs. Errors are shown in a message box and not rethrown.
        ''' </summary>
        Public Shared Function Scalar(ByVal sql As String, ByVal connString As String) As Object
            Dim value As Object = Nothing
            Try
                Using c As New SqlClient.SqlConnection(connString)
                    Dim command As New SqlClient.SqlCommand(sql, c)
                    ' The query runs only when OpenThisConnection reports success.
                    ' CloseThisConnection is called in either case, and the Using block disposes
                    ' the connection afterwards.
                    If OpenThisConnection(c) Then
                        value = command.ExecuteScalar
                        c.Close()
                    End If
                    CloseThisConnection(c)
                End Using
            Catch ex As Exception
                ' The message box is the only sign of failure, and value is still Nothing when it
                ' is returned.
                MessageBox.Show(ex.Message, "oSQL.ExecuteScalar()")
            Finally

            End Try
            Return value
        End Function
        Public Shared Function GetValue(ByVal sql As String, ByVal eConString As eConnString) As Object
            Return GetValue(sql, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' GetValue is a plain alias for Scalar. Its overloads differ only in how the connection
        ''' string is found.
        ''' </summary>
        Public Shared Function GetValue(ByVal sql As String, ByVal connString As String) As Object
            Return Scalar(sql, connString)
        End Function
        Public Shared Function GetValue(ByVal sql As String) As Object
            Return GetValue(sql, DataConnectionString)
        End Function

        ''' <summary>
        ''' This overload puts the connection string before the WHERE text when it hands off.
        ''' Callers that pass the WHERE text third land here and use the business-or-data
        ''' connection.
        ''' </summary>
        Public Shared Function GetCount(ByVal tblNm As String, ByVal fldNm As String, ByVal cWhere As String) As Int32
            Return GetCount(tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData), cWhere)
        End Function
        ''' <summary>
        ''' Builds "SELECT COUNT(field) FROM table" and adds the WHERE text when one is given. For
        ''' example, ("acc", "1", conn, "x=1") gives "SELECT COUNT(1) FROM acc WHERE x=1". It
        ''' returns -1 when the table or field name is empty, or when no connection string can be
        ''' found.
        ''' </summary>
        Public Shared Function GetCount(ByVal tblNm As String, ByVal fldNm As String, ByVal connString As String, Optional ByVal cWhere As String = "") As Int32
            Dim n As Int32 = -1
            If tblNm.Length > 0 AndAlso fldNm.Length > 0 Then
                Dim cmd As String = "SELECT COUNT(" + fldNm + ") FROM " + tblNm
                If cWhere.Length > 0 Then
                    cmd += " WHERE " + cWhere
                End If
                Dim cnStr As String = connString
                ' An empty connection string falls back to the business-or-data connection for SQL
                ' Server.
                If cnStr.Length <= 0 Then cnStr = oLIB.GetConnString(eConnString.BussinessOrData, eDataBaseTyp.SQLServer)
                ' The Object result is converted to Int32 implicitly. A Nothing result from a
                ' failed query becomes 0, not -1.
                If cnStr.Length > 0 Then n = GetValue(cmd, cnStr)
            End If
            Return n

        End Function
        Public Shared Function GetCount(ByVal tblNm As String, ByVal fldNm As String, ByVal eConString As eConnString, Optional ByVal cWhere As String = "") As Int32
            Return GetCount(tblNm, fldNm, oLIB.GetConnString(eConString), cWhere)
        End Function
        Public Shared Function GetCount(ByVal tblNm As String, ByVal fldNm As String) As Int32
            Return GetCount(tblNm, fldNm, oLIB.GetConnString(eConnString.BussinessOrData), "")
        End Function
        ''' <summary>
        ''' Counts with COUNT(1) under the given WHERE text. Both a failed query (0) and an empty
        ''' table name (-1) give False.
        ''' </summary>
        Public Shared Function IsValueExist(ByVal tblNm As String, ByVal cWhere As String, ByVal connString As String) As Boolean
            Return (GetCount(tblNm, "1", connString, cWhere) > 0)
        End Function
        Public Shared Function IsValueExist(ByVal tblNm As String, ByVal cWhere As String, ByVal eConString As eConnString) As Boolean
            Return IsValueExist(tblNm, cWhere, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function IsValueExist(ByVal tblNm As String, ByVal cWhere As String) As Boolean
            Return IsValueExist(tblNm, cWhere, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function
        ''' <summary>
        ''' Counts rows where the field equals the value. The literal is written according to the
        ''' value's type, so ("acc", "code", 7) gives "SELECT COUNT(code) FROM acc WHERE code = 7".
        ''' </summary>
        Public Shared Function GetValueCount(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, ByVal connString As String) As Int32
            Dim n As Int32 = 0
            Dim cFldValCr As String = ""
            Dim cCmd As String = ""

            If TypeOf (fldVal) Is String Then
                ' String values go through oLIB.Strings.ToSave before they are put in the text.
                cFldValCr = oLIB.Strings.ToSave(fldVal)
            ElseIf TypeOf fldVal Is Int32 Then
                cFldValCr = fldVal.ToString
            ElseIf TypeOf fldVal Is Date Then
                cFldValCr = oLIB.Strings.ToSave(CDate(fldVal).ToString("yyyy-MM-ddTHH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture))
            ElseIf fldVal IsNot Nothing Then
                ' The invariant culture keeps decimal separators fixed, so 1.5 is written as "1.5"
                ' under any locale. A Nothing value leaves the literal empty.
                cFldValCr = Convert.ToString(fldVal, System.Globalization.CultureInfo.InvariantCulture)
            End If
            cCmd = "SELECT COUNT(" & fldNm & ") FROM " & tblNm & " WHERE " & fldNm & " = " & cFldValCr

            ' A failed query returns Nothing, which converts to 0.
            n = GetValue(cCmd, connString)
            Return n
        End Function
        Public Shared Function GetValueCount(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, ByVal eConString As eConnString) As Int32
            Return GetValueCount(tblNm, fldNm, fldVal, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function GetValueCount(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object) As Int32
            Return GetValueCount(tblNm, fldNm, fldVal, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function
        ''' <summary>
        ''' True only when the matching count is above zero.
        ''' </summary>
        Public Shared Function IsValuePresent(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, ByVal connString As String) As Boolean
            Return (GetValueCount(tblNm, fldNm, fldVal, connString) > 0)
        End Function
        Public Shared Function IsValuePresent(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object, ByVal eConString As eConnString) As Boolean
            Return IsValuePresent(tblNm, fldNm, fldVal, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function IsValuePresent(ByVal tblNm As String, ByVal fldNm As String, ByVal fldVal As Object) As Boolean
            Return IsValuePresent(tblNm, fldNm, fldVal, oLIB.GetConnString(eConnString.BussinessOrData))
        End Function

        Public Shared Function Reader(ByVal sql As String) As SqlClient.SqlDataReader
            Return Reader(sql, oSQL.DataConnectionString)
        End Function
        Public Shared Function Reader(ByVal sql As String, ByVal eConString As eConnString) As SqlClient.SqlDataReader
            Return Reader(sql, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' The connection is not in a Using block, because the reader needs it to stay open.
        ''' CommandBehavior.CloseConnection closes it when the caller closes the reader, so the
        ''' caller must close the returned reader.
        ''' </summary>
        Public Shared Function Reader(ByVal sql As String, ByVal connString As String) As SqlClient.SqlDataReader
            Dim rdr As SqlClient.SqlDataReader = Nothing
            Dim c As New SqlClient.SqlConnection(connString)
            Dim command As New SqlClient.SqlCommand(sql, c)
            Try
                c.Open()
                rdr = command.ExecuteReader(CommandBehavior.CloseConnection)
            Catch ex As System.Exception
                ' On failure the connection is disposed here and Nothing is returned, so callers
                ' must check for Nothing.
                MessageBox.Show(ex.Message, "oSQL.Run.ExecuteReader()")
                c.Dispose()
            End Try
            Return rdr
        End Function
    End Class
    Partial Public NotInheritable Class Scripts
        ''' <summary>
        ''' Builds a SELECT INTO that creates the target table in db2 from tblNm in db1. For
        ''' example, ("acc", "A", "B") gives "SELECT  *  INTO  [B].[dbo].[acc] " and then "FROM
        ''' [A].[dbo].[acc] ". tblNm2 and fldLst are ByRef, so the defaults filled in here are
        ''' written back to the caller. It returns "" when any name is empty or when both databases
        ''' are the same, ignoring case.
        ''' </summary>
        Friend Shared Function CreateCopyDbToDb(ByVal tblNm As String, ByVal db1 As String, ByVal db2 As String, Optional ByRef tblNm2 As String = "", Optional ByRef fldLst As String = "", Optional ByVal cWhere As String = "", Optional ByVal bSchemaOnly As Boolean = False) As String
            Dim cmd As String = ""
            ' The target table name defaults to the source name.
            If tblNm2.Length <= 0 Then If tblNm.Length > 0 Then tblNm2 = tblNm
            If tblNm.Length > 0 AndAlso tblNm2.Length > 0 AndAlso db1.Length > 0 AndAlso db2.Length > 0 Then
                If db1.ToLower <> db2.ToLower Then
                    If fldLst.Length <= 0 Then fldLst = " * "
                    cmd = "SELECT " + fldLst
                    cmd += " INTO " + TableNmSchemaExpr(tblNm2, db2) + vbNewLine
                    cmd += "FROM " + TableNmSchemaExpr(tblNm, db1)
                    ' "WHERE 1 = 2" matches no row, so only the table structure is created.
                    If bSchemaOnly Then
                        cmd += " WHERE 1 = 2 "
                    Else
                        If cWhere.Length > 0 Then cmd += " WHERE " + cWhere
                    End If
                End If
            End If
            Return cmd
        End Function
        ''' <summary>
        ''' Builds an INSERT ... SELECT into an existing table in db2. When no field list is given,
        ''' it is read from db1's metadata, and it falls back to "*" when that comes back blank.
        ''' </summary>
        Friend Shared Function CopyDbToDb(ByVal tblNm As String, ByVal db1 As String, ByVal db2 As String, Optional ByRef tblNm2 As String = "", Optional ByRef fldLst As String = "", Optional ByVal cWhere As String = "") As String
            Dim cmd As String = ""
            If tblNm2.Length <= 0 Then If tblNm.Length > 0 Then tblNm2 = tblNm
            If tblNm.Length > 0 AndAlso tblNm2.Length > 0 AndAlso db1.Length > 0 AndAlso db2.Length > 0 Then
                If db1.ToLower <> db2.ToLower Then
                    If fldLst.Length <= 0 Then
                        fldLst = DDL.MetaData.FieldList(tblNm, ConnStringOfAnyBusiness(db1), fldLst)
                        If fldLst.Trim.Length <= 0 Then fldLst = " * "
                    End If
                    cmd = "INSERT INTO " + TableNmSchemaExpr(tblNm2, db2) + vbNewLine
                    ' A column list can't be written as "(*)", so it is left out when the field
                    ' list contains "*". With fldLst "a,b" both the INSERT and the SELECT list
                    ' a,b.
                    cmd += IIf(fldLst.Contains("*"), "", "(" + fldLst + ")" + vbNewLine)
                    cmd += "SELECT " + fldLst + vbNewLine
                    cmd += "FROM " + TableNmSchemaExpr(tblNm, db1)
                    If cWhere.Length > 0 Then cmd += vbNewLine + "WHERE " + cWhere
                End If
            End If
            Return cmd
        End Function
        ''' <summary>
        ''' Same as CreateCopyDbToDb but within one database, with names only in brackets and no
        ''' schema or database prefix. Names that are equal ignoring case give "".
        ''' </summary>
        Friend Shared Function CreateCopyTableToTable(ByVal tblNm1 As String, ByVal tblNm2 As String, Optional ByRef fldLst As String = "", Optional ByVal cWhere As String = "", Optional ByVal bSchemaOnly As Boolean = False) As String
            Dim cmd As String = ""
            If tblNm1.Length > 0 AndAlso tblNm2.Length > 0 Then
                If tblNm1.ToLower <> tblNm2.ToLower Then
                    If fldLst.Length <= 0 Then fldLst = " * "
                    cmd = "SELECT " + fldLst
                    cmd += " INTO [" + tblNm2 + "] " + vbNewLine
                    cmd += "FROM [" + tblNm1 + "] "
                    If bSchemaOnly Then
                        cmd += " WHERE 1 = 2 "
                    Else
                        If cWhere.Length > 0 Then cmd += " WHERE " + cWhere
                    End If
                End If
            End If
            Return cmd
        End Function
        ''' <summary>
        ''' No column list is written after INSERT INTO, so values go in by position. The source and
        ''' target column order must match.
        ''' </summary>
        Friend Shared Function CopyTableToTable(ByVal tblNm1 As String, ByVal tblNm2 As String, Optional ByRef fldLst As String = "", Optional ByVal cWhere As String = "") As String
            Dim cmd As String = ""
            If tblNm1.Length > 0 AndAlso tblNm2.Length > 0 Then
                If tblNm1.ToLower <> tblNm2.ToLower Then
                    If fldLst.Length <= 0 Then fldLst = " * "
                    cmd = "INSERT INTO [" + tblNm2 + "] " + vbNewLine
                    cmd += "SELECT " + fldLst + " FROM [" + tblNm1 + "] "
                    If cWhere.Length > 0 Then cmd += " WHERE " + cWhere
                End If
            End If
            Return cmd
        End Function

        ''' <summary>
        ''' ("acc", "B") gives " [B].[dbo].[acc] ", ("acc") gives " [dbo].[acc] ", and an empty
        ''' table name gives "". The padding spaces let callers join the result directly to
        ''' keywords.
        ''' </summary>
        Public Shared Function TableNmSchemaExpr(ByVal tblNm As String, Optional ByVal db As String = "") As String
            Dim cExpr As String = ""
            If db.Length > 0 AndAlso tblNm.Length > 0 Then
                cExpr = " [" & db & "].[dbo].[" & tblNm & "] "
            ElseIf tblNm.Length > 0 Then
                cExpr = " [dbo].[" & tblNm & "] "
            End If
            Return cExpr
        End Function
        Public Shared Function CopyDataFromDb2Db(ByVal tblNm As String, ByVal db1 As String, ByVal db2 As String, ByVal eConString As eConnString) As String
            Return CopyDataFromDb2Db(tblNm, db1, db2, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Only db1 is checked for emptiness. The field list is read once through conString and
        ''' used for both the INSERT and the SELECT lists.
        ''' </summary>
        Public Shared Function CopyDataFromDb2Db(ByVal tblNm As String, ByVal db1 As String, ByVal db2 As String, ByVal conString As String) As String
            Dim cmd As String = ""
            If db1.Length > 0 Then
                Dim cFldLst As String = oSQL.CommaSeparatedList.ListOfFields(tblNm, conString, True)
                cmd = "INSERT INTO " + TableNmSchemaExpr(tblNm, db2) + "(" + cFldLst + ") " & vbNewLine
                cmd += "SELECT " + cFldLst + vbNewLine
                cmd += "FROM " + TableNmSchemaExpr(tblNm, db1)
            End If
            Return cmd
        End Function
        Public Shared Function CreateCopyDataFromDb2Db(ByVal tblNm As String, ByVal db1 As String, ByVal eConString1 As eConnString, ByVal db2 As String, ByVal eConString2 As eConnString) As String
            Return CreateCopyDataFromDb2Db(tblNm, db1, oLIB.GetConnString(eConString1), db2, oLIB.GetConnString(eConString2))
        End Function

        ''' <summary>
        ''' Puts the source table's CREATE TABLE script before the INSERT ... SELECT, then copies
        ''' the whole script to the clipboard before returning it. Both parts are built from
        ''' conString1.
        ''' </summary>
        Public Shared Function CreateCopyDataFromDb2Db(ByVal tblNm As String, ByVal db1 As String, ByVal conString1 As String, ByVal db2 As String, ByVal conString2 As String) As String
            Dim cmd As String = ""
            cmd = AnyTableStructure(tblNm, conString1)
            cmd += vbNewLine
            cmd += CopyDataFromDb2Db(tblNm, db1, db2, conString1)
            oLIB.copyToClip(cmd)
            Return cmd
        End Function

        ''' <summary>
        ''' Switches to the data catalog database first. The IF NOT EXISTS guard on sys.databases
        ''' lets the script run again without failing when the database already exists.
        ''' </summary>
        Public Shared Function DatabaseCreation(ByVal dbName As String) As String
            Dim cmd As String = ""
            If dbName.Length > 0 Then
                cmd = "USE [" & HisabSys.BusinessData.Master.DataCatalog & "]" & vbNewLine & vbNewLine
                cmd += "IF NOT EXISTS (SELECT [name] FROM sys.databases WHERE name = N" + oLIB.Strings.ToSave(dbName).Trim + ")"
                cmd += vbNewLine & "BEGIN" & vbNewLine
                cmd += "CREATE DATABASE [" + dbName + "]" & vbNewLine & "END"
            End If
            Return cmd
        End Function

        ''' <summary>
        ''' The table name comes from UserData.TableName, with "usr" used when that is empty. The
        ''' script ends by adding a newid() default for hGUID, so each new row gets its own GUID
        ''' text.
        ''' </summary>
        Friend Shared Function CreateUsrTableInMasterDb() As String
            Dim cmd As String = ""
            Dim tblNm As String = ""
            tblNm = HisabSys.SystemData.Master.UserData.TableName
            If tblNm.Length <= 0 Then
                tblNm = "usr"
            End If
            cmd = "USE [master]" & vbNewLine
            cmd += "CREATE TABLE [dbo].[" & tblNm & "](" & vbNewLine
            cmd += "[user_id] [numeric](3, 0) IDENTITY(1,1) NOT NULL," & vbNewLine
            cmd += "[char_id] [nchar](3) NOT NULL," & vbNewLine
            cmd += "[user_gr] [numeric](1, 0) NOT NULL," & vbNewLine
            cmd += "[user_name] [nchar](10) NOT NULL," & vbNewLine
            cmd += "[pass] [nchar](10) NULL," & vbNewLine
            cmd += "[hGUID] [nchar](36) NULL" & vbNewLine
            cmd += ") ON [PRIMARY]" & vbNewLine & vbNewLine
            cmd += "ALTER TABLE [master].[dbo].[" & tblNm & "] ADD  CONSTRAINT [DF_usr_hGUID]  DEFAULT (newid()) FOR [hGUID]" & vbNewLine
            Return cmd
        End Function

        ''' <summary>
        ''' Same pattern for the permit table in master, with "dPERMIT" used when the configured
        ''' name is empty.
        ''' </summary>
        Friend Shared Function CreateDpermitTableInMasterDb() As String
            Dim cmd As String = ""
            Dim tblNm As String = ""
            tblNm = HisabSys.Authentication.Permit.TableName
            If tblNm.Length <= 0 Then tblNm = "dPERMIT"
            cmd = "USE [master]" & vbNewLine
            cmd += "CREATE TABLE [dbo].[" & tblNm & "](" & vbNewLine
            cmd += "[cStart] [nchar](50) NULL," & vbNewLine
            cmd += "[cLast] [nchar](50) NULL," & vbNewLine
            cmd += "[cPermit] [nchar](50) NULL" & vbNewLine
            cmd += ") "
            Return cmd
        End Function
        ''' <summary>
        ''' Creates the company table in DbName, which is master by default. The table name falls
        ''' back to "company".
        ''' </summary>
        Friend Shared Function CreateCompanyTableInMasterDb(Optional ByVal DbName As String = "master") As String
            Dim cmd As String = ""
            Dim tblNm As String = ""
            tblNm = HisabSys.SystemData.Master.CompanyData.TableName
            If tblNm.Length <= 0 Then tblNm = "company"
            cmd = "USE [" & DbName & "]" & vbNewLine
            cmd += "CREATE TABLE [dbo].[" & tblNm & "](" & vbNewLine
            cmd += "[co_code] [nchar](3) NOT NULL," & vbNewLine
            cmd += "[co_nm] [nchar](40) NULL," & vbNewLine
            cmd += "[add1] [nchar](40) NULL," & vbNewLine
            cmd += "[add2] [nchar](40) NULL," & vbNewLine
            cmd += "[add3] [nchar](40) NULL," & vbNewLine
            cmd += "[add4] [char](40) NULL," & vbNewLine
            cmd += "[dl_no] [nchar](40) NULL," & vbNewLine
            cmd += "[dl_dt] [smalldatetime] NULL," & vbNewLine
            cmd += "[open_dt] [smalldatetime] NOT NULL," & vbNewLine
            cmd += "[close_dt] [smalldatetime] NOT NULL," & vbNewLine
            cmd += "[reg_no] [nchar](40) NULL," & vbNewLine
            cmd += "[reg_dt] [smalldatetime] NULL," & vbNewLine
            cmd += "[tin] [nchar](15) NULL," & vbNewLine
            cmd += "[tin_dt] [smalldatetime] NULL," & vbNewLine
            cmd += "[pwd] [char](10) NULL" & vbNewLine
            cmd += ") ON [PRIMARY]"
            Return cmd
        End Function

        Public Shared Function AllTableStructures(ByVal eConString As eConnString) As String
            Return AllTableStructures(oLIB.GetConnString(eConString))
        End Function

        ''' <summary>
        ''' Loads the table list and the column schema once each. The private AnyTableStructure
        ''' overload then reuses that one schema BindingSource for every table. Any exception ends
        ''' the loop silently and keeps whatever script text was built before it.
        ''' </summary>
        Public Shared Function AllTableStructures(ByVal conString As String) As String
            Dim cmd As String = ""
            Try
                Dim bs_tbl As New BindingSource
                bs_tbl = GetTableListBs(conString)
                Dim bs_sch As New BindingSource
                bs_sch = GetSchemaBs(eSchemaTyp.Columns, conString)
                ' Sorting by table and ordinal position makes each table's columns come out in
                ' their defined order.
                bs_sch.Sort = "TABLE_NAME,ORDINAL_POSITION"

                For Each dr_tbl As DataRowView In bs_tbl
                    ' The first column of each table-list row is used as the table name. Blank
                    ' names are skipped.
                    Dim tblNm As String = dr_tbl.Item(0).ToString.Trim
                    If tblNm.Length > 0 Then
                        cmd += AnyTableStructure(tblNm, bs_sch)
                    End If
                Next
            Catch ex As System.Exception

            End Try
            ' Only a non-empty script is put on the clipboard.
            If cmd.Length > 0 Then My.Computer.Clipboard.SetText(cmd)

            Return cmd
        End Function
        ''' <summary>
        ''' Changes the Filter of the caller's BindingSource, and that filter stays set after
        ''' return. Identity lookups here use ConnStringCatalog, not the connection the schema was
        ''' read from.
        ''' </summary>
        Private Shared Function AnyTableStructure(ByVal tblNm As String, ByRef bsSchema As BindingSource) As String
            Dim cmd As String = ""
            Try
                ' Limits the shared schema rows to this table's columns.
                bsSchema.Filter = "table_name=" & oLIB.Strings.ToSave(tblNm)
                bsSchema.MoveFirst()
                Dim cVarschema As String = ""
                Dim cVarCols As String = ""
                Dim lPrimaryDone As Boolean = False
                Dim cPrimaryDef As String = ""
                For Each dr_col As DataRowView In bsSchema
                    ' The schema is taken from each row in turn, so the last column read decides
                    ' the schema used in the CREATE TABLE line.
                    cVarschema = dr_col.Item(1).ToString.Trim
                    Dim cColType As String = ""
                    cColType = dr_col.Item(7).ToString.Trim
                    Dim cColSize As String = ""
                    ' Character types get their length, and -1 is shown as max, so nvarchar with
                    ' -1 becomes " (max)". Numeric and decimal types get precision and scale, such
                    ' as " (18, 2)". All other types get nothing.
                    cColSize = IIf(Array.IndexOf(New String() {"char", "nchar", "varchar", "nvarchar"}, cColType.ToLower) >= 0, " (" + dr_col.Item(8).ToString.Trim.Replace("-1", "max") + ")", IIf(cColType.ToLower = "numeric" OrElse cColType.ToLower = "decimal", " (" + dr_col.Item(10).ToString.Trim + ", " + dr_col.Item(12).ToString.Trim + ")", ""))
                    ' The column counts as nullable only when that schema field reads exactly
                    ' "YES".
                    Dim isNull As Boolean = (dr_col.Item(6).ToString.Trim = "YES")
                    Dim cOpt As String = ""
                    cOpt = Space(3) + IIf(isNull, "NULL", "NOT NULL")
                    Dim cIdentity As String = ""
                    ' Only int columns are checked for identity, and the lookups stop once one
                    ' returns text. That column alone gets the identity text and the clustered
                    ' primary key clause.
                    If cColType.ToLower = "int" Then
                        If lPrimaryDone = False Then
                            cIdentity = GetTableIdentity(tblNm, HisabSys.BusinessData.Master.ConnStringCatalog)
                            If cIdentity.Length > 0 Then
                                cPrimaryDef = vbNewLine + "PRIMARY KEY CLUSTERED" & vbNewLine & "(" & vbNewLine & Space(10) & "[" + dr_col.Item(3).ToString.Trim & "] ASC" & vbNewLine & ") "
                                lPrimaryDone = True
                            End If
                        End If
                    End If
                    ' A column "code" of type nchar, length 3, not nullable gives "
                    ' [code] [nchar]  (3)   NOT NULL". Every column after the first is preceded by
                    ' a comma and a new line.
                    cVarCols += IIf(cVarCols.Length > 0, "," + vbNewLine, "") + Space(10) + "[" + dr_col.Item(3).ToString.Trim + "]" + " [" + cColType + "] " + cIdentity + cColSize + cOpt
                    cIdentity = ""
                Next
                ' An exception before this point leaves the result empty.
                cmd = vbNewLine & vbNewLine & "CREATE TABLE " & "[" + cVarschema + "]" & ".[" & tblNm & "] (" & vbNewLine & cVarCols + cPrimaryDef & vbNewLine + ") " + "ON [PRIMARY]" & " ; "
            Catch ex As System.Exception

            End Try

            Return cmd
        End Function
        Public Shared Function AnyTableStructure(ByVal tblNm As String, ByVal eConString As eConnString) As String
            Return AnyTableStructure(tblNm, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Loads its own schema on each call, so looping over many tables costs one schema read per
        ''' table. The identity lookup here uses the same conString.
        ''' </summary>
        Public Shared Function AnyTableStructure(ByVal tblNm As String, ByVal conString As String) As String
            Dim cmd As String = ""
            Try
                Dim bsSchema As New BindingSource
                bsSchema = GetSchemaBs(eSchemaTyp.Columns, conString)
                bsSchema.Filter = "table_name=" & oLIB.Strings.ToSave(tblNm)
                bsSchema.Sort = "TABLE_NAME,ORDINAL_POSITION"
                bsSchema.MoveFirst()
                Dim cVarschema As String = ""
                Dim cVarCols As String = ""
                Dim lPrimaryDone As Boolean = False
                Dim cPrimaryDef As String = ""
                For Each dr_col As DataRowView In bsSchema
                    cVarschema = dr_col.Item(1).ToString.Trim
                    Dim cColType As String = ""
                    cColType = dr_col.Item(7).ToString.Trim
                    Dim cColSize As String = ""
                    cColSize = IIf(Array.IndexOf(New String() {"char", "nchar", "varchar", "nvarchar"}, cColType.ToLower) >= 0, " (" + dr_col.Item(8).ToString.Trim.Replace("-1", "max") + ")", IIf(cColType.ToLower = "numeric" OrElse cColType.ToLower = "decimal", " (" + dr_col.Item(10).ToString.Trim + ", " + dr_col.Item(12).ToString.Trim + ")", ""))
                    Dim isNull As Boolean = (dr_col.Item(6).ToString.Trim = "YES")
                    Dim cOpt As String = ""
                    cOpt = Space(3) + IIf(isNull, "NULL", "NOT NULL")
                    Dim cIdentity As String = ""
                    If cColType.ToLower = "int" Then
                        If lPrimaryDone = False Then
                            cIdentity = GetTableIdentity(tblNm, conString)
                            If cIdentity.Length > 0 Then
                                cPrimaryDef = vbNewLine + "PRIMARY KEY CLUSTERED" & vbNewLine & "(" & vbNewLine & Space(10) & "[" + dr_col.Item(3).ToString.Trim & "] ASC" & vbNewLine & ") "
                                lPrimaryDone = True
                            End If
                        End If
                    End If
                    cVarCols += IIf(cVarCols.Length > 0, "," + vbNewLine, "") + Space(10) + "[" + dr_col.Item(3).ToString.Trim + "]" + " [" + cColType + "] " + cIdentity + cColSize + cOpt
                    cIdentity = ""
                Next
                cmd = vbNewLine & vbNewLine & "CREATE TABLE " & "[" + cVarschema + "]" & ".[" & tblNm & "] (" & vbNewLine & cVarCols + cPrimaryDef & vbNewLine + ") " + "ON [PRIMARY]" & " ; "
            Catch ex As System.Exception

            End Try
            Return cmd
        End Function

        ''' <summary>
        ''' Replaces each table's own name in its script with an empty bracket pair, so differently
        ''' named tables with identical columns compare equal. The check is an exact text match, so
        ''' schema, column order, types, sizes, nullability and identity must all agree.
        ''' </summary>
        Public Shared Function IsTableStructureSame(ByVal tblNm1 As String, ByVal conString1 As String, _
                                                    ByVal tblNm2 As String, ByVal conString2 As String) As Boolean
            Dim struC1 As String = "1"
            Dim struC2 As String = "2"
            struC1 = AnyTableStructure(tblNm1, conString1).Replace(".[" & tblNm1 & "] (", ".[] (")
            struC2 = AnyTableStructure(tblNm2, conString2).Replace(".[" & tblNm2 & "] (", ".[] (")
            Return (struC1 = struC2)
        End Function
        Public Shared Function IsTableStructureSame(ByVal tblNm1 As String, ByVal tblNm2 As String, ByVal conString As String) As Boolean
            Return IsTableStructureSame(tblNm1, conString, tblNm2, conString)
        End Function
        Public Shared Function IsTableStructureSame(ByVal tblNm1 As String, ByVal eConString1 As eConnString, _
                                                    ByVal tblNm2 As String, ByVal eConString2 As eConnString) As Boolean
            Return IsTableStructureSame(tblNm1, oLIB.GetConnString(eConString1), tblNm2, oLIB.GetConnString(eConString2))
        End Function
        Public Shared Function IsTableStructureSame(ByVal tblNm1 As String, ByVal tblNm2 As String, ByVal eConString As eConnString) As Boolean
            Return IsTableStructureSame(tblNm1, oLIB.GetConnString(eConString), tblNm2, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Returns -1 only when an exception reaches this method. Scalar catches its own errors and
        ''' returns Nothing, and Nothing converts to 0, as does a table that isn't found.
        ''' </summary>
        Private Shared Function GetTableObjNo(ByVal tblNm As String, ByVal conString As String) As Int32
            Dim intOfCol As Int32 = -1
            Try
                Dim cCmd As String = "SELECT [object_id] FROM sys.tables WHERE [name]=" & oLIB.Strings.ToSave(tblNm)
                intOfCol = Run.Scalar(cCmd, conString)
            Catch ex As System.Exception
            End Try
            Return intOfCol
        End Function
        ''' <summary>
        ''' Searches the generated script text for "TIMESTAMP" ignoring case, so any column name
        ''' containing that word also counts.
        ''' </summary>
        Public Shared Function IsTableHasTimestamp(ByVal tblNm As String, ByVal conString As String) As Boolean
            Dim lHasTimestamp As Boolean = False
            Dim struc As String = ""
            struc = AnyTableStructure(tblNm, conString)
            lHasTimestamp = (struc.ToUpper.Contains("TimeStamp".ToUpper))
            Return lHasTimestamp
        End Function
        Public Shared Function IsTableHasTimestamp(ByVal tblNm As String, ByVal eConString As eConnString) As Boolean
            Return IsTableHasTimestamp(tblNm, oLIB.GetConnString(eConString))
        End Function
        Public Shared Function IsTableHasIdentity(ByVal tblNm As String, ByVal eConString As eConnString) As Boolean
            Return IsTableHasIdentity(tblNm, oLIB.GetConnString(eConString))
        End Function
        ''' <summary>
        ''' Counts identity columns of objects with this name. An exception leaves the result False.
        ''' </summary>
        Public Shared Function IsTableHasIdentity(ByVal tblNm As String, ByVal conString As String) As Boolean
            Dim lHasIdentity As Boolean = False
            Try
                Dim cCmd As String = "SELECT COUNT([name]) FROM sys.identity_columns WHERE OBJECT_NAME(object_id)=" & oLIB.Strings.ToSave(tblNm)
                lHasIdentity = (oSQL.Run.Scalar(cCmd, conString) > 0)
            Catch ex As System.Exception
            End Try
            Return lHasIdentity
        End Function
        ''' <summary>
        ''' Resolves the enum to a connection string and hands off to the string overload.
        ''' </summary>
        Public Shared Function TableIdentityColNm(ByVal tblNm As String, ByVal eConString As eConnString) As String
            Return TableIdentityColNm(tblNm, oLIB.GetConnString(eConString))
        End Function
    End Class
End Class
End Namespace
