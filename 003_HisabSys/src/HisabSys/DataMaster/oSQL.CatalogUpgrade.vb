' Brings the catalog database and company databases in line with a template catalog. It scripts
' drops for objects that two databases share and sums one table's row count and space use.
' BakFileInfo decides whether a database is current by comparing the catalog backup file's write
' time with the UpdatedOn stamp in a one-row DataUpdate table in that database. ActionReport is a
' shared text buffer: Reset starts it, Line, Header and the append properties add to it, and End
' closes it before SaveReport writes it or EndAndShow shows it. Catalog uses the BakFileInfo
' checks to decide whether to prompt for an upgrade or open the comparison form, and Creates
' copies missing functions and logs each one into ActionReport.
Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    Partial Public NotInheritable Class DDL
        Partial Public NotInheritable Class MetaData
            ''' <summary>
            ''' Returns the row count and space figures, in KB, for one table of db1 as a one-row
            ''' BindingSource. The sums cover the table's partitions plus the internal tables
            ''' attached to it. Page counts are multiplied by 8 because each page is 8 KB. Example:
            ''' 100 reserved, 80 used and 60 data pages give reserved_kb 800, data_kb 480,
            ''' index_size_kb 640 - 480 = 160 and unused_kb 800 - 640 = 160.
            ''' </summary>
            Private Shared Function Reccount(tblNm As String, db1 As String) As BindingSource
                Dim sql As String = "(SELECT [rows],reserved_kb = r,data_kb = p," & vbCrLf
                ' The CASE expressions clamp the index and unused figures at zero, so they never
                ' come out negative when data exceeds used or used exceeds reserved.
                sql &= "index_size_kb = CASE WHEN u > p THEN u - p ELSE 0 END," & vbCrLf
                sql &= "unused_kb = CASE WHEN r > u THEN r - u ELSE 0 END" & vbCrLf
                sql &= "FROM (SELECT " & vbCrLf
                ' MAX(it.r) and MAX(it.u) are used because the joined internal-table totals are
                ' already one summed value per parent, repeated on every partition row; COALESCE
                ' turns "no internal tables" into 0.
                sql &= "r = (SUM (p1.reserved_page_count) + COALESCE(MAX(it.r),0)) * 8," & vbCrLf
                sql &= "u = (SUM (p1.used_page_count) + COALESCE(MAX(it.u),0)) * 8," & vbCrLf
                ' Data pages count only the heap or clustered index (index_id below 2), including
                ' LOB and row-overflow pages. Nonclustered index pages therefore show up only in
                ' the index figure.
                sql &= "p = (SUM (CASE WHEN p1.index_id >= 2 THEN 0 ELSE" & vbCrLf
                sql &= "(p1.in_row_data_page_count + p1.lob_used_page_count + p1.row_overflow_used_page_count)" & vbCrLf
                sql &= "END) * 8)," & vbCrLf
                ' Rows are taken only from index_id 0 or 1, so each row is counted once, not once
                ' per nonclustered index.
                sql &= "[rows] = SUM (CASE WHEN p1.index_id IN (0,1)" & vbCrLf
                sql &= "THEN p1.row_count ELSE 0 END)" & vbCrLf
                sql &= "FROM sys.dm_db_partition_stats AS p1" & vbCrLf
                sql &= "LEFT OUTER JOIN (" & vbCrLf
                sql &= "SELECT it.parent_id,r = SUM(p2.reserved_page_count),u = SUM(p2.used_page_count)" & vbCrLf
                sql &= "FROM sys.internal_tables AS it" & vbCrLf
                sql &= "INNER JOIN sys.dm_db_partition_stats AS p2" & vbCrLf
                sql &= "ON it.[object_id] = p2.[object_id]" & vbCrLf
                ' The table name goes through ToSave in both filters. The same name is matched by
                ' OBJECT_NAME in the current database of the connection.
                sql &= "WHERE OBJECT_NAME(it.parent_id) =" & tblNm.ToSave & vbCrLf
                ' Only internal tables of the listed internal types are added to the parent
                ' table's totals.
                sql &= "AND it.internal_type IN (202,204,207,211,212,213,214,215,216,221,222,236)" & vbCrLf
                sql &= "GROUP BY it.parent_id) AS it" & vbCrLf
                sql &= "ON p1.[object_id] = it.parent_id" & vbCrLf
                sql &= "WHERE OBJECT_NAME(p1.[object_id]) =" & tblNm.ToSave & vbCrLf
                sql &= ") AS x)" & vbCrLf
                ' The query runs against db1, so the table must live in that database.
                Dim ConnStr As String = oSQL.ConnStringOfAnyBusiness(db1)
                Dim dt As DataTable = GetTable(sql, ConnStr)
                Dim bs As New BindingSource
                bs.DataSource = dt
                Return bs
            End Function
            ''' <summary>
            ''' Builds a script that drops objects in db2 whose names also exist in db1. It covers
            ''' primary keys, default constraints, tables and views. Rows are ordered by dj_type, so
            ''' constraints come before the tables and views they belong to. With bWithDb the
            ''' statements name db2 explicitly; without it they use only dbo, so the script must run
            ''' while connected to db2.
            ''' </summary>
            Public Shared Function ScriptDropMatchingObjs(db1 As String, db2 As String, Optional bWithDb As Boolean = True) As String
                Dim cmd As String = ""
                Dim db1_sql As String = "SELECT" & vbCrLf
                db1_sql &= "CASE" & vbCrLf
                db1_sql &= "WHEN o.type='F' THEN 1" & vbCrLf
                db1_sql &= "WHEN o.type='TR' THEN 2" & vbCrLf
                db1_sql &= "WHEN o.type='PK' THEN 3" & vbCrLf
                db1_sql &= "WHEN o.type='D' THEN 4" & vbCrLf
                db1_sql &= "WHEN o.type='U' THEN 5" & vbCrLf
                db1_sql &= "WHEN o.type='V' THEN 6" & vbCrLf
                db1_sql &= "END dj_type," & vbCrLf
                ' TableName is the parent object's name. It is what constraint rows need for ALTER
                ' TABLE, while table and view rows use their own name column.
                db1_sql &= "OBJECT_NAME(o.parent_object_id) AS TableName,*" & vbCrLf
                db1_sql &= "FROM " & db2 & ".sys.objects o" & vbCrLf
                ' The match is by name alone, not by type or schema. For example, a view in db2
                ' matches a table of the same name in db1.
                db1_sql &= "WHERE o.name = (" & vbCrLf
                db1_sql &= "SELECT " & db1 & ".sys.objects.name " & vbCrLf
                db1_sql &= "FROM " & db1 & ".sys.objects " & vbCrLf
                db1_sql &= "WHERE " & db1 & ".sys.objects.name=o.name " & vbCrLf
                db1_sql &= ")" & vbCrLf
                db1_sql &= "AND (o.type='U' OR o.type='V' OR o.type='D'" & vbCrLf
                db1_sql &= "OR o.type='F' OR o.type='TR' OR o.type='PK')" & vbCrLf
                db1_sql &= "ORDER BY dj_type"
                ' Any exception ends the scan quietly, and whatever script was built so far is
                ' returned, which may be empty.
                Try
                    Dim ConnStr As String = oSQL.ConnStringOfAnyBusiness(db2)
                    Dim Bs1 As BindingSource = GetBs(db1_sql, ConnStr)
                    If Bs1.Count > 0 Then
                        For Each dj As DataRowView In Bs1
                            ' Foreign key (1) and trigger (2) rows are ordered first but fall
                            ' through this Select Case, so they add no statement.
                            Select Case dj.Item("dj_type")
                                Case 3
                                    ' The primary key drop text comes from ScriptPrimaryKeyDrop
                                    ' for the parent table, with the same bWithDb choice.
                                    cmd &= ScriptPrimaryKeyDrop(db2, dj.Item("TableName").ToString(), bWithDb) & vbCrLf & vbCrLf
                                Case 4
                                    If bWithDb Then
                                        cmd &= "ALTER TABLE [" & db2 & "].[dbo].[" & dj.Item("TableName").ToString() & "] DROP CONSTRAINT [" & dj.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    Else
                                        cmd &= "ALTER TABLE [dbo].[" & dj.Item("TableName").ToString() & "] DROP CONSTRAINT [" & dj.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    End If
                                Case 5
                                    ' The test is a case-insensitive substring match, so any table
                                    ' whose name contains "company", such as CompanyInfo, is also
                                    ' left out of the drop script.
                                    If Not dj.Item("name").ToString().ToLower().Contains("company") Then 'dbo.company will not actually change
                                        If bWithDb Then
                                            cmd &= "DROP TABLE [" & db2 & "].[dbo].[" & dj.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                        Else
                                            cmd &= "DROP TABLE [dbo].[" & dj.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                        End If
                                    End If
                                Case 6
                                    If bWithDb Then
                                        cmd &= "DROP VIEW [" & db2 & "].[dbo].[" & dj.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    Else
                                        cmd &= "DROP VIEW [dbo].[" & dj.Item("name").ToString() & "]" & vbCrLf & vbCrLf
                                    End If
                            End Select
                        Next
                    End If
                    If SystemData.Master.z_user Then
                    End If
                Catch ex As Exception
                End Try
                Return cmd
            End Function
            ''' <summary>
            ''' Tracks the catalog backup file and the UpdatedOn stamps that record which file write
            ''' time each database was last brought up to.
            ''' </summary>
            Public NotInheritable Class BakFileInfo
                ''' <summary>
                ''' Cache for the catalog's stamp. DateNull means it has not been read yet;
                ''' GetCatalogLastUpdated fills it.
                ''' </summary>
                Private Shared CatalogLastUpdated_v As Date = oLIB.Dates.DateNull
                ''' <summary>
                ''' Script that creates the one-column stamp table, built from TableName. Both the
                ''' catalog and business databases use it when the table is missing.
                ''' </summary>
                Friend Shared ReadOnly scriptOfTable As String = "CREATE TABLE [dbo].[" & TableName & "] (" & vbCrLf & "[UpdatedOn] [datetime] NULL" & vbCrLf & ")"
                Public Shared ReadOnly Property Name As String
                    Get
                        Return SystemData.DataServer.CatalogBAK
                    End Get
                End Property
                Public Shared ReadOnly Property IsExist As Boolean
                    Get
                        ' The file sits directly under RootDataPath, under the name given by
                        ' CatalogBAK.
                        Return IO.File.Exists(SystemData.Master.RootDataPath & Name)
                    End Get
                End Property
                Public Shared ReadOnly Property Path As String
                    Get
                        Return SystemData.Master.RootDataPath
                    End Get
                End Property
                ''' <summary>
                ''' Returns the default Date (Nothing) when the file or its folder is missing.
                ''' Otherwise it returns the file's last write time, which acts as the version every
                ''' stamp is compared with.
                ''' </summary>
                Public Shared ReadOnly Property LastWriteDate As Date
                    Get
                        Dim jo As Date = Nothing
                        If IsExist Then
                            Dim BakDirPath As String = oLIB.AddBs(SystemData.Master.RootDataPath)
                            If IO.Directory.Exists(BakDirPath) Then
                                Dim fi As New System.IO.FileInfo(BakDirPath & Name)
                                jo = fi.LastWriteTime
                            End If
                        End If
                        Return jo
                    End Get
                End Property
                Public Shared ReadOnly Property CatalogLastUpdated As Date
                    Get
                        ' Loading goes through isCatalogUpdated(False), which reads the stamp
                        ' without writing it. If the table cannot be read or created, the cache
                        ' stays DateNull and the next access tries again.
                        If CatalogLastUpdated_v = oLIB.Dates.DateNull Then
                            isCatalogUpdated(False)
                        End If
                        Return CatalogLastUpdated_v
                    End Get
                End Property

                Public Shared ReadOnly Property TableName As String
                    Get
                        Return "DataUpdate"
                    End Get
                End Property

                ''' <summary>
                ''' Compares the dates as strings in the default format, so sub-second differences
                ''' between the file time and the stored datetime do not count as a mismatch.
                ''' </summary>
                Friend Shared Function isCatalogUpdated(Optional bUpdatable As Boolean = False) As Boolean
                    Dim jo As Date = LastWriteDate
                    Dim chk As Date = GetCatalogLastUpdated(bUpdatable)
                    Return jo.ToString = chk.ToString
                End Function
                ''' <summary>
                ''' Reads the catalog's UpdatedOn stamp, creating the DataUpdate table if it is
                ''' missing. With bUpdatable it also moves the stamp to the file's write time. If
                ''' the table can neither be found nor created, the file time itself is returned,
                ''' which makes the catalog look current.
                ''' </summary>
                Friend Shared Function GetCatalogLastUpdated(Optional bUpdatable As Boolean = False) As Date
                    Dim jo As Date = LastWriteDate
                    Dim ItExist As Boolean = False, cmd As String = ""
                    Dim db As String = BusinessData.Master.DataCatalog, ConnStr As String = oSQL.ConnStringOfAnyBusiness(db), tblNm As String = TableName, sql As String
                    ItExist = oSQL.IsTableExist5(tblNm, ConnStr)
                    cmd = ""
                    If Not ItExist Then
                        cmd = scriptOfTable
                        ItExist = DDL.Run(cmd, ConnStr, NONQUERY_FAIL)
                    End If
                    If ItExist Then
                        Dim tmpBs As New BindingSource
                        sql = "SELECT UpdatedOn FROM " & tblNm
                        tmpBs.DataSource = oSQL.openQuery(sql, ConnStr, Nothing, NONQUERY_FAIL)
                        Dim rslt As Integer = 0
                        rslt = tmpBs.Count
                        If rslt <= 0 Then
                            ' An empty table is seeded with a stamp one year older than the file.
                            ' Example: file time T gives a stored T - 365 days, so
                            ' isCatalogUpdated stays False until an updatable call writes T.
                            rslt = oSQL.Run.InsertCommand(tblNm, "UpdatedOn", oLIB.Dates.ToSaveTime(LastWriteDate.AddDays(-365), eDataBaseTyp.SQLServer), ConnStr)
                            ItExist = (rslt = 1)
                            If ItExist Then
                                jo = LastWriteDate.AddDays(-365)
                            End If
                        Else
                            ' A NULL stamp reads as out of date, as the seeded stamp of an empty table does.
                            If IsDBNull(tmpBs(0).Item("UpdatedOn")) Then jo = LastWriteDate.AddDays(-365) Else jo = tmpBs(0).Item("UpdatedOn")
                        End If
                        ' Only the updatable path writes. Read-only checks report the stored
                        ' value, so a stale catalog keeps reading as stale until the upgrade
                        ' succeeds.
                        If jo <> LastWriteDate And bUpdatable Then
                            jo = LastWriteDate
                            cmd = "UPDATE " & tblNm & " SET UpdatedOn = " & oLIB.Dates.ToSaveTime(jo, eDataBaseTyp.SQLServer)
                            oSQL.Run.UpdateCommand(cmd, ConnStr)
                        End If
                        ' The cache is refreshed only when the table exists, so CatalogLastUpdated
                        ' reflects the last successful read or write.
                        CatalogLastUpdated_v = jo
                    End If
                    Return jo
                End Function
                ''' <summary>
                ''' A business database counts as current when its stamp equals the catalog's stored
                ''' stamp, not the file time. It therefore lags along with the catalog until the
                ''' catalog itself is upgraded.
                ''' </summary>
                Public Shared Function isBusinessDbUpdated(businessDb As String) As Boolean
                    Dim jo As Date = CatalogLastUpdated
                    Dim chk As Date = GetBusinessDbUpdate(businessDb, False)
                    Return jo.ToString = chk.ToString
                End Function
                ''' <summary>
                ''' This overload compares against the file time itself and can write the business
                ''' stamp when bUpdatable is True.
                ''' </summary>
                Friend Shared Function isBusinessDbUpdated(businessDb As String, bUpdatable As Boolean) As Boolean
                    Dim jo As Date = LastWriteDate
                    Dim chk As Date = GetBusinessDbUpdate(businessDb, bUpdatable)
                    Return jo.ToString = chk.ToString
                End Function
                ''' <summary>
                ''' With no code given, the current company is used. An empty code, given or
                ''' current, returns False without touching any database.
                ''' </summary>
                Public Shared Function isCurrentDbUpdated(Optional CoCode As String = "") As Boolean
                    If CoCode.IsEmpty Then CoCode = SystemData.Company.Master.CurCode
                    If Not CoCode.IsEmpty Then
                        Dim db As String = ""
                        ' The database name comes from GetNewServerDatabaseNameForNewCo, unlike
                        ' UpgradeCompanyDatabase, which uses GetDatabaseNameByCode.
                        db = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(CoCode)
                        Dim jo As Date = LastWriteDate
                        Dim chk As Date = GetBusinessDbUpdate(db, False)
                        Return jo.ToString = chk.ToString
                    Else
                        Return False
                    End If
                End Function
                ''' <summary>
                ''' Returns the stamp stored in a business database, creating the table and seeding
                ''' it the same way as the catalog. For the catalog database itself it returns the
                ''' file time at once without querying anything.
                ''' </summary>
                Public Shared Function GetBusinessDbUpdate(businessDb As String, Optional bUpdatable As Boolean = False) As Date
                    Dim jo As Date = LastWriteDate
                    If businessDb = BusinessData.Master.DataCatalog Then Return jo
                    Dim ItExist As Boolean = False, cmd As String = ""
                    Dim db As String = businessDb, ConnStr As String = oSQL.ConnStringOfAnyBusiness(db), tblNm As String = TableName, sql As String
                    ItExist = oSQL.IsTableExist5(tblNm, ConnStr)
                    cmd = ""

                    Dim rslt As Integer = 0
                    If Not ItExist Then
                        cmd = scriptOfTable
                        ItExist = DDL.Run(cmd, ConnStr, NONQUERY_FAIL)
                    End If
                    If ItExist Then
                        Dim tmpBs As New BindingSource
                        sql = "SELECT UpdatedOn FROM " & tblNm
                        tmpBs.DataSource = oSQL.openQuery(sql, ConnStr, Nothing, NONQUERY_FAIL)
                        rslt = tmpBs.Count
                        If rslt <= 0 Then
                            rslt = oSQL.Run.InsertCommand(tblNm, "UpdatedOn", oLIB.Dates.ToSaveTime(LastWriteDate.AddDays(-365), eDataBaseTyp.SQLServer), ConnStr)
                            ItExist = (rslt = 1)
                            If ItExist Then
                                jo = LastWriteDate.AddDays(-365)
                            End If
                        Else
                            ' A NULL stamp is handled differently from the catalog version. With
                            ' bUpdatable False it is overwritten with the file time, since jo
                            ' still holds LastWriteDate here. With bUpdatable True it stays NULL,
                            ' and jo already equals the file time, so the update below is skipped
                            ' as well. Either way the database reads as current.
                            If Not IsDBNull(tmpBs(0).Item("UpdatedOn")) Then
                                jo = tmpBs(0).Item("UpdatedOn")
                            Else
                                If Not bUpdatable Then
                                    cmd = "UPDATE " & tblNm & " SET UpdatedOn = " & oLIB.Dates.ToSaveTime(jo, eDataBaseTyp.SQLServer)
                                    oSQL.Run.UpdateCommand(cmd, ConnStr)
                                End If
                            End If
                        End If

                        ' Example: stored stamp T - 365 and bUpdatable True; the stamp becomes T
                        ' and T is returned, so the next check matches.
                        If jo <> LastWriteDate And bUpdatable Then
                            jo = LastWriteDate
                            cmd = "UPDATE " & tblNm & " SET UpdatedOn = " & oLIB.Dates.ToSaveTime(jo, eDataBaseTyp.SQLServer)
                            oSQL.Run.UpdateCommand(cmd, ConnStr)
                        End If
                    End If
                    Return jo

                End Function
            End Class
            '============================================================================
            Public NotInheritable Class ActionReport
                ''' <summary>
                ''' Database name given to the last Reset(db). SaveReport uses it to name the report
                ''' file.
                ''' </summary>
                Private Shared LastDatabaseName_v As String = ""
                ''' <summary>
                ''' Text of the report being built. Every writer below appends to it, and Reset
                ''' replaces it.
                ''' </summary>
                Private Shared ActionReport_v As String = ""
                ''' <summary>
                ''' Takes the last three characters as the company code when the name is longer than
                ''' three. Example: "hisab001" gives "001", while "abc" gives "".
                ''' </summary>
                Friend Shared Function GetCompanyCode(db As String) As String
                    If db.IsEmpty Then Return ""
                    If db.Length > 3 Then
                        Return db.Substring(db.Length - 3)
                    Else
                        Return ""
                    End If
                End Function
                ''' <summary>
                ''' Produces the company's NamePeriod info followed by the code in parentheses. It
                ''' returns "" when the name is empty or yields no code.
                ''' </summary>
                Friend Shared Function GetCompanyName(db As String) As String
                    Dim jo As String = ""
                    If Not db.IsEmpty Then
                        Dim code As String = GetCompanyCode(db)
                        If Not code.IsEmpty Then
                            jo = SystemData.Company.Master.GetInfo(code, eCompanyInfoTYP.NamePeriod) + " (" + code + ")"
                        End If
                    End If
                    Return jo
                End Function
                Public Shared ReadOnly Property LastDatabaseName() As String
                    Get
                        Return LastDatabaseName_v
                    End Get
                End Property
                ''' <summary>
                ''' The current report text, read by SaveReport, EndAndShow and
                ''' Catalog.ActionReport.
                ''' </summary>
                Public Shared ReadOnly Property jo As String
                    Get
                        Return ActionReport_v
                    End Get
                End Property
                ''' <summary>
                ''' Writes the report to a Logs folder under RootDataPath, creating the folder if
                ''' needed. The file is named ActionReport.&lt;db&gt;.txt after LastDatabaseName and
                ''' is overwritten each time. An empty report writes nothing.
                ''' </summary>
                Friend Shared Sub SaveReport()
                    Dim rpt As String = jo.ToString
                    If Not rpt.IsEmpty Then
                        Dim RpPth As String = ModuleSystem.AddBs(SystemData.Master.RootDataPath)
                        RpPth &= "Logs"
                        If Not IO.Directory.Exists(RpPth) Then
                            IO.Directory.CreateDirectory(RpPth)
                        End If
                        RpPth = ModuleSystem.AddBs(RpPth)
                        If IO.Directory.Exists(RpPth) Then
                            Dim db As String = LastDatabaseName, RptNm As String = "ActionReport." & ModuleSystem.ToProper(db) & ".txt"
                            My.Computer.FileSystem.WriteAllText(RpPth & RptNm, rpt, False)
                        End If
                    End If

                End Sub
                ''' <summary>
                ''' Starts a new report for one database, discarding any earlier text. The header
                ''' records the database, the company name found from the name's last three
                ''' characters and the start time.
                ''' </summary>
                Friend Shared Sub Reset(db As String)
                    LastDatabaseName_v = db
                    Dim jo As String = ""
                    jo &= "========================================" & vbCrLf
                    jo &= "MODIFY STRUCTURE: ACTION REPORT         " & vbCrLf
                    jo &= " DATABASE : " & db.ToString() & vbCrLf
                    jo &= " " & GetCompanyName(db).ToString() & vbCrLf
                    jo &= " Start    : " & Now.ToString() & vbCrLf
                    jo &= "========================================"
                    ActionReport_v = jo
                End Sub
                ''' <summary>
                ''' Starts a report without a database. LastDatabaseName keeps its earlier value, so
                ''' a later SaveReport names the file after that database.
                ''' </summary>
                Friend Shared Sub Reset()
                    Dim jo As String = ""
                    jo &= "========================================" & vbCrLf
                    jo &= " Start    : " & Now.ToString() & vbCrLf
                    jo &= "========================================"
                    ActionReport_v = jo
                End Sub
                ''' <summary>
                ''' Each header goes on its own new line.
                ''' </summary>
                Friend Shared WriteOnly Property Header As String
                    Set(value As String)
                        ActionReport_v &= vbCrLf & value
                    End Set
                End Property
                ''' <summary>
                ''' Adds one indented result line such as "     fnX : Copying ... : Fail". The
                ''' script block is appended whenever it is non-empty, whatever the result, so
                ''' callers pass a script only when they want it shown.
                ''' </summary>
                Friend Shared Sub Line(sub1 As String, action As String, result As Boolean, Optional script As String = "")
                    ActionReport_v += vbCrLf + Space(5) + sub1 + " : " + action + " ... : " + IIf(result, "OK", "Fail")
                    If Not result And Not script.IsEmpty Then
                        ActionReport_v &= vbCrLf & vbCrLf & script & vbCrLf & vbCrLf
                    Else
                        If Not script.IsEmpty Then
                            ActionReport_v &= vbCrLf & vbCrLf & script & vbCrLf & vbCrLf
                        End If
                    End If
                End Sub
                Friend Shared Sub Line()
                    ActionReport_v &= vbCrLf
                End Sub
                Friend Shared WriteOnly Property MessageAppend As String
                    Set(value As String)
                        ActionReport_v &= value
                    End Set
                End Property
                ''' <summary>
                ''' Adds " OK" or " Fail" to the end of the current line without a line break. It
                ''' completes a line begun through MessageAppend or Header.
                ''' </summary>
                Friend Shared WriteOnly Property ResultAppend As Boolean
                    Set(value As Boolean)
                        ActionReport_v += IIf(value, " OK", " Fail")
                    End Set
                End Property
                ''' <summary>
                ''' Appends the closing banner with the end time. It does not save or show the
                ''' report.
                ''' </summary>
                Friend Shared Sub [End]()
                    Dim jo As String = ""
                    jo &= vbCrLf
                    jo &= "========================================" & vbCrLf
                    jo &= "Action Report End : " & Now.ToString & vbCrLf
                    jo &= "========================================" & vbCrLf
                    ActionReport_v &= jo
                End Sub
                ''' <summary>
                ''' Closes the report and shows it modally, disposing of the form afterwards.
                ''' </summary>
                Friend Shared Sub EndAndShow()
                    [End]()
                    If Not jo.IsEmpty Then
                        Dim frm As New frmActionReport()
                        frm.ShowDialog()
                        frm.Dispose()
                        frm = Nothing
                    End If
                End Sub

            End Class
            '============================================================================
            Public NotInheritable Class Catalog
                ''' <summary>
                ''' Both values are captured once, when the class is first used. Later changes to
                ''' RootDataPath or CatalogBAK are not seen here.
                ''' </summary>
                Private Shared path As String = BakFileInfo.Path
                ''' <summary>
                ''' The backup name is shown with its extension forced to "bak".
                ''' </summary>
                Private Shared bak As String = oLIB.Files.ForceExt(BakFileInfo.Name, "bak")
                Public Shared ReadOnly Property ActionReport() As String
                    Get
                        Return oSQL.DDL.MetaData.ActionReport.jo
                    End Get
                End Property
                ''' <summary>
                ''' The catalog name, or "" when that database does not exist on the server.
                ''' </summary>
                Friend Shared ReadOnly Property SourceDb() As String
                    Get
                        If oSQL.IsDatabaseExist5(BusinessData.Master.DataCatalog) Then
                            Return BusinessData.Master.DataCatalog
                        Else
                            Return ""
                        End If
                    End Get
                End Property
                Private Shared ReadOnly Property CatalogDb() As String
                    Get
                        Return BusinessData.Master.DataCatalog
                    End Get
                End Property
                ''' <summary>
                ''' Upgrades or creates the catalog from the backup file after a chain of checks. It
                ''' stops if the catalog stamp already matches the file, if TcpIpFileExist is set,
                ''' or if the catalog is not in multi-user mode. Otherwise it asks for confirmation
                ''' with No as the default. Only a successful restore records the new stamp, through
                ''' isCatalogUpdated(True).
                ''' </summary>
                Public Shared Sub UpdateIntelligent()
                    ' The verb in the title and prompt depends on whether the backup file exists:
                    ' UPDATE when it does, CREATE otherwise.
                    Dim jo As String = "CATALOG DATABASE ", bd = "data Catalog from the template:"
                    If BakFileInfo.IsExist Then
                        jo &= "UPDATE"
                        bd = "Update " & bd
                    Else
                        jo &= "CREATE"
                        bd = "Create " & bd
                    End If
                    oLIB.Msg.FontSize = 12
                    If BakFileInfo.isCatalogUpdated(False) Then
                        ZENVAREX.Dialogs.Msg.Show("Catalog is already upgraded." & vbCrLf & vbCrLf & "No need to update now.", jo, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                        Exit Sub
                    End If
                    If SystemData.Master.TcpIpFileExist Then
                        ZENVAREX.Dialogs.Msg.Show("Sorry! Structure modification of Server Database is denyed.", "CATALOG DATABASE UPDATE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        Exit Sub
                    End If
                    If Not IsDbMultiUser(CatalogDb) Then
                        oLIB.Msg.FontColor = Color.Red
                        ZENVAREX.Dialogs.Msg.Show("Data tructure modification of the Catalog '" & BusinessData.Master.DataCatalog & "' is denied." & vbCrLf & vbCrLf & "It is not in MULTI-USER mode. Change it first accordingly.", jo, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        Exit Sub
                    End If
                    ' The prompt shows the backup file's full path, built from the values captured
                    ' when the class was first used.
                    Dim ans As eYesNoANS = ZENVAREX.Dialogs.Msg.Show(bd & vbCrLf & vbCrLf & path & bak, jo, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2)
                    If ans = eYesNoANS.Yes Then
                        ' Passing True writes the file time into the catalog's DataUpdate table,
                        ' so later checks report the catalog as upgraded.
                        If DDL.UpdateDataCatalogFromBak(900) Then BakFileInfo.isCatalogUpdated(True)
                    End If
                End Sub
                ''' <summary>
                ''' Opens the table comparison form from the catalog to a target database. With no
                ''' target it uses "hisab001". A source or target that does not exist becomes ""
                ''' before the multi-user checks run.
                ''' </summary>
                Public Shared Sub ModifyStructure(Optional targetDb As String = "", Optional bApplyIntelligence As Boolean = False)
                    If SystemData.Master.TcpIpFileExist Then
                        ZENVAREX.Dialogs.Msg.Show("Sorry! Structure modification of Server Database is denyed.", "COMPANY DATA STRUCTURE UPGRADE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        Exit Sub
                    End If
                    Dim srcDb As String = BusinessData.Master.DataCatalog
                    If Not oSQL.IsDatabaseExist5(srcDb) Then
                        srcDb = ""
                    End If
                    Dim tgtDb As String
                    If targetDb.IsEmpty Then
                        tgtDb = "hisab001"
                    Else
                        tgtDb = targetDb
                    End If
                    If Not oSQL.IsDatabaseExist5(tgtDb) Then
                        tgtDb = ""
                    End If
                    If Not IsDbMultiUser(srcDb) Then
                        oLIB.Msg.FontColor = Color.Red
                        ZENVAREX.Dialogs.Msg.Show("Wanring! Data structure modification of the Catalog '" & srcDb & "' is suspended." & vbCrLf & "It is not in MULTI-USER mode. Change it first accordingly." & vbCrLf & vbCrLf & "Else, business data structure may invalid and inconsisten!", "COMPANY DATA STRUCTURE UPGRADE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        Exit Sub
                    End If
                    If Not IsDbMultiUser(tgtDb) Then
                        oLIB.Msg.FontColor = Color.Red
                        ZENVAREX.Dialogs.Msg.Show("Wanring! Data structure modification of the target database '" & tgtDb & "' is suspended." & vbCrLf & "It is not in MULTI-USER mode. Change it first accordingly." & vbCrLf & vbCrLf & "Else, business data structure may invalid and inconsisten!", "BUSINESS DATA STRUCTURE UPGRADE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                        Exit Sub
                    End If
                    Dim frm As New frmTableCompare()
                    frm.cSourceDb = srcDb
                    frm.cTargetDb = tgtDb
                    frm.bApplyIntelligence = bApplyIntelligence
                    ' A target chosen by the caller is locked in the form, so the user cannot
                    ' switch databases.
                    If Not targetDb.IsEmpty Then frm.txtTargetDb.Enabled = False
                    ' The form is shown only when the catalog exists, but it is disposed of in
                    ' either case.
                    If Not srcDb.IsEmpty Then
                        frm.ShowDialog()
                    End If

                    frm.Dispose()
                    frm = Nothing
                End Sub
                ''' <summary>
                ''' Skips empty names, "hisab" in any case, and databases that do not exist. It also
                ''' stops when the target's stamp already equals the catalog's stamp. Otherwise it
                ''' opens ModifyStructure for that database with intelligence off and the target
                ''' locked.
                ''' </summary>
                Private Shared Sub UpgradeDatabaseIntelligent(targetDb As String)
                    If targetDb.IsEmpty Or targetDb.ToLower = "hisab" Then Exit Sub
                    If Not oSQL.IsDatabaseExist5(targetDb) Then Exit Sub
                    Dim jo As String = "BUSINESS DATABASE STRUCTURE UPGRADATION"
                    oLIB.Msg.FontSize = 12
                    If BakFileInfo.isBusinessDbUpdated(targetDb) Then
                        ZENVAREX.Dialogs.Msg.Show("This business database is already upgraded." & vbCrLf & vbCrLf & "No need to update now.", jo, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                        Exit Sub
                    End If
                    ModifyStructure(targetDb, False)

                End Sub
                ''' <summary>
                ''' Resolves the company code to its database name. An empty code does nothing.
                ''' </summary>
                Public Shared Sub UpgradeCompanyDatabase(co_code As String)
                    If Not co_code.IsEmpty Then
                        Dim db As String = SystemData.Company.Server.GetDatabaseNameByCode(co_code)
                        UpgradeDatabaseIntelligent(db)
                    End If
                End Sub
                ''' <summary>
                ''' Same as the overload above, using the current company's code.
                ''' </summary>
                Public Shared Sub UpgradeCompanyDatabase()
                    Dim co_code As String = SystemData.Company.Master.CurCode
                    If Not co_code.IsEmpty Then
                        Dim db As String = SystemData.Company.Server.GetDatabaseNameByCode(co_code)
                        UpgradeDatabaseIntelligent(db)
                    End If
                End Sub
            End Class
            '============================================================================
            Partial Public NotInheritable Class Creates
                ''' <summary>
                ''' OBJECT_ID resolves against the database in the connection string, so this tests
                ''' whether dbo.It_Depends exists in db.
                ''' </summary>
                Public Shared Function IsExistIt_Depends(db As String) As Boolean
                    Dim sql As String = "SELECT IIF(OBJECT_ID (N'dbo.It_Depends') IS NOT NULL,1,0) AS is_exist "
                    Return oSQL.Run.GetValue(sql, oSQL.ConnStringOfAnyBusiness(db)) = 1
                End Function
                ''' <summary>
                ''' True when a sys.objects row in db has exactly this name. The returned name is
                ''' checked again by a case-insensitive containment test. An empty name or database
                ''' gives False without a query.
                ''' </summary>
                Public Shared Function IsExist(objNm As String, db As String, Optional e As ProgressEventArgs = Nothing) As Boolean
                    Dim ItExt As Boolean = False
                    If Not objNm.IsEmpty And Not db.IsEmpty Then
                        Dim sql As String = "SELECT name FROM sys.objects o WHERE o.name = " & objNm.ToSave
                        If Not sql.IsEmpty Then
                            Dim val As String = ""
                            val = oSQL.Run.GetValue(sql, oSQL.ConnStringOfAnyBusiness(db))
                            If Not val.IsEmpty Then ItExt = val.ToLower.Contains(objNm.ToLower)
                        End If
                    End If
                    Return ItExt
                End Function
                ''' <summary>
                ''' Copies functions that exist in db but are missing from db2. Each definition is
                ''' read from db and run in db2, and every attempt is logged as a line in
                ''' ActionReport. A collation mismatch between the two databases is passed to
                ''' ObjectList. With nothing missing, it appends " OK" to the report and returns
                ''' True.
                ''' </summary>
                <STAThread>
                Public Shared Function FnMissingAll(db As String, db2 As String, Optional e As ProgressEventArgs = Nothing) As Boolean
                    Dim ItDone As Boolean = False
                    Dim bFailed As Boolean = False
                    Dim b As Boolean = Not oSQL.IsDbCollationMatched(db, db2)
                    Dim Bs1 As BindingSource = oSQL.DDL.MetaData.TwoDBs.ObjectList(db, db2, eSqlJoin.TargetMissingsOnly, "FN", b)
                    If Bs1.Count <= 0 Then
                        ItDone = True
                        ActionReport.ResultAppend = True
                    End If
                    For Each dj As DataRowView In Bs1
                        Dim fnNm As String = dj.Item("object_nm").ToString()
                        If Not fnNm.IsEmpty Then
                            Dim fnDdl As String = ""
                            fnDdl = MetaData.Definitions.FN(fnNm, db)
                            ' ItDone is reset for each function. A function counts as copied
                            ' unless an exception is thrown, including when its definition came
                            ' back empty.
                            ItDone = False
                            Try
                                If Not fnDdl.IsEmpty Then
                                    ' The progress bar advances once for each function whose
                                    ' definition was found.
                                    If e IsNot Nothing Then
                                        e.Message = "Adding... missing functions (" & db2 & ")"
                                        e.PerformStep()
                                    End If
                                    DDL.Run(fnDdl, oSQL.ConnStringOfAnyBusiness(db2), NONQUERY_FAIL)
                                End If
                                ItDone = True
                            Catch ex As Exception
                            End Try
                            ' bFailed remembers any earlier failure, so one failed function makes
                            ' the whole call return False even when later ones succeed.
                            If Not ItDone Then bFailed = True
                            ' The failed definition is written into the report only when the copy
                            ' failed.
                            ActionReport.Line(fnNm, "Copying", ItDone, IIf(Not ItDone, fnDdl, ""))
                        End If
                    Next
                    ActionReport.Line()
                    Return ItDone And Not bFailed
                End Function

                ''' <summary>
                ''' Returns True when the query finds no NULL values in the field, and False when
                ''' NULLs exist or the query throws, for example on a missing table or field.
                ''' </summary>
                Public Shared Function IsEmptyField(fldNm As String, tblNm As String, db As String) As Boolean
                    Dim jo As Boolean = False
                    Try
                        jo = oSQL.openQuery("SELECT " & fldNm & "  FROM " & tblNm & " WHERE " & fldNm & " IS NULL ", oSQL.ConnStringOfAnyBusiness(db), Nothing, NONQUERY_FAIL).Rows.Count <= 0
                    Catch ex As Exception
                    End Try
                    Return jo
                End Function

            End Class
            '============================================================================
        End Class
    End Class

End Class


End Namespace
