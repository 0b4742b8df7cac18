' Builds and runs SQL Server DDL and copy scripts: it creates the server-side company table in
' master, copies tables within one database or across two, drops tables, switches a database
' between single-user and multi-user access, and reads catalog metadata. Most public entry points
' share one shape. They optionally check that the database and tables exist through
' IsDatabaseExist5 and IsTableExist5, build a script through the Scripts class, and run it on
' MasterConnString between WaitWind.Start and WaitWind.Stop. If the result is False and SQLErr
' holds text, they show that text. Overloads that take an eConnString resolve it with
' oLIB.GetConnString and pass the string to the other overload. The row-comparison methods walk a
' source table one row at a time and use ValesUsingDataRowView and OrderingOfFields to turn a
' DataRowView into value and column lists.
Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL

    Partial Public NotInheritable Class DDL

        '#######################################################################
        Friend Shared Function IsExistCompanyTableInMaster(Optional ByVal bChkExist As Boolean = True, Optional ByVal timOut As Integer = 900) As Boolean
            ' Returns True when the company table already exists or the creation script ran; the
            ' Run call gets the timOut value, which defaults to 900.
            Dim bRetVal As Boolean = False
            Dim masterConnectionString As String = MasterConnString
            Dim bFlag As Boolean = False

            ' The master login must exist before the table is created. If IsExistUser finds no
            ' login, CreateUser is tried with the master login name and the password that LoginPwd
            ' derives from z_code. bFlag records the outcome and later chooses which error message
            ' is shown.
            bFlag = IsExistUser(SystemData.Master.LoginNm, masterConnectionString)
            If Not bFlag Then bFlag = CreateUser(SystemData.Master.LoginNm, SystemData.Master.LoginPwd(SystemData.Master.z_code), masterConnectionString)

            If bFlag Then
                Dim cTable1 As String = SystemData.Master.CompanyData.TableName

                ' An existing company table counts as success, so the creation script is only
                ' built and run when the table is missing.
                bRetVal = IsTableExist5(cTable1, masterConnectionString)

                If Not bRetVal Then
                    Dim cScript As String = ""
                    cScript = oSQL.Scripts.CreateCompanyTableInMasterDb("master")

                    ' An empty script means nothing runs and bRetVal stays False, so the
                    ' table-creation failure message follows.
                    If cScript.Length > 0 Then
                        ZENVAREX.WaitWind.Start()
                        bRetVal = Run(cScript, masterConnectionString, timOut)
                        ZENVAREX.WaitWind.Stop(Nothing)
                    End If
                End If
            End If

            ' If the login step failed (bFlag False), the message tells the user to create the
            ' login first; otherwise the message reports only that the table could not be created.
            If Not bRetVal Then
                If Not bFlag Then
                    oLIB.Msg.Show("Unable to create Login user." & vbCrLf &
                                        "Create it first, and next try" & vbCrLf &
                                        "to create the company table in server.",
                                        "SERVER SIDE COMPANY TABLE CREATION",
                                         oLIB.Msg.eMsgBtns.OK,
                                         oLIB.Msg.eMsgIcon.Exclamation)
                Else
                    oLIB.Msg.Show("Unable to create company table in server.",
                                    "SERVER SIDE COMPANY TABLE CREATION",
                                     oLIB.Msg.eMsgBtns.OK,
                                     oLIB.Msg.eMsgIcon.Exclamation)
                End If
            End If

            Return bRetVal
        End Function

        '#######################################################################
        Public Shared Function CopyTableFromDb1ToDb2(tblNm As String, db1 As String, db2 As String, Optional ByVal bChkExist As Boolean = True) As Boolean
            Dim bRetVal As Boolean = False
            Dim bChk As Boolean = False
            ' With bChkExist, an existing target table in db2 skips the copy completely, and
            ' bRetVal stays False even though the table is there.
            If bChkExist Then bChk = oSQL.IsTableExist5(tblNm, oSQL.ConnStringOfAnyBusiness(db2))
            Dim SQLErr As String = ""


            If Not bChk Then
                Dim connectionString As String = MasterConnString

                Dim SQLstr As String = ""
                ' SELECT INTO creates the target table and fills it in one statement, but it does
                ' not carry primary keys, indexes or defaults. For example, tblNm "Items", db1 "A"
                ' and db2 "B" give SELECT * INTO [B].dbo.[Items] FROM [A].dbo.[Items].
                SQLstr &= "SELECT * INTO [" & db2 & "].dbo.[" & tblNm & "] "
                SQLstr &= "FROM [" & db1 & "].dbo.[" & tblNm & "] "

                ZENVAREX.WaitWind.Start()

                ' The statement names both databases fully, so it can run on the master connection
                ' whichever database that connection points to.
                bRetVal = Run(SQLstr, connectionString, NONQUERY_FAIL)
                ' The key, index and default steps must come after SELECT INTO because the target
                ' table has to exist first. They run whatever Run returned.
                oSQL.DDL.MetaData.AddPrimaryKey(tblNm, db1, db2, True)
                oSQL.DDL.MetaData.AddIndexes(tblNm, db1, db2, True)
                oSQL.DDL.MetaData.AddDefaValue(tblNm, db1, db2, True)

                ZENVAREX.WaitWind.Stop(Nothing)

            End If


            If Not bRetVal Then
                If SQLErr.Length > 0 Then oLIB.Msg.Show(SQLErr,
                                    "COPY TABLE TO ANOTHER DATABASE",
                                     oLIB.Msg.eMsgBtns.OK,
                                     oLIB.Msg.eMsgIcon.Exclamation)
            End If

            Return bRetVal
        End Function

#Region "CreateCopyTableToTable"
        '#######################################################################
        Public Shared Function CreateCopyTableToTable(tblNm1 As String, tblNm2 As String,
                            eConString As eConnString, Optional fldLst As String = "", Optional cWhere As String = "",
                            Optional bSchemaOnly As Boolean = False,
                            Optional bChkExist As Boolean = True) As Boolean
            ' Resolves the enum to a connection string and passes every other argument through
            ' unchanged.
            Return CreateCopyTableToTable(tblNm1, tblNm2, oLIB.GetConnString(eConString), fldLst, cWhere, bSchemaOnly, bChkExist)
        End Function

        '#######################################################################
        Public Shared Function CreateCopyTableToTable(tblNm1 As String, tblNm2 As String,
                            connString As String, Optional fldLst As String = "", Optional cWhere As String = "",
                            Optional bSchemaOnly As Boolean = False,
                            Optional bChkExist As Boolean = True) As Boolean
            ' Creates tblNm2 from tblNm1 in the one database named by connString; fldLst, cWhere
            ' and bSchemaOnly are passed to Scripts.CreateCopyTableToTable to shape the copy.
            Dim bRetVal As Boolean = False
            Dim SQLErr As String = ""
            Dim cScriptStr As String = ""
            Dim areadyCreated As Boolean = False
            Dim db As String = ""

            ' The database name is read from the connection string because the script later runs
            ' on the master connection and needs an explicit USE.
            db = CommonAll.GetDatabseNmFromConnString(connString)


            ' This first script is used as it stands only when bChkExist is False; when checks are
            ' on it is cleared and rebuilt below.
            cScriptStr = Scripts.CreateCopyTableToTable(tblNm1, tblNm2, fldLst, cWhere, bSchemaOnly)


            '==================================================================
            'Check before run, existence of Database, Source Table, Target Table
            If bChkExist Then
                ' Clearing the script means any failed check leaves it empty, so nothing runs. It
                ' is rebuilt only when the database exists, the target table is absent and the
                ' source table exists.
                cScriptStr = ""
                If IsDatabaseExist5(db) Then
                    'Target table existence check
                    If Not IsTableExist5(tblNm2, connString) Then
                        'Source table existence check
                        If IsTableExist5(tblNm1, connString) Then
                            ' If the target table already exists, this branch is skipped, no
                            ' message text is set, and the method returns False quietly.
                            cScriptStr = Scripts.CreateCopyTableToTable(tblNm1, tblNm2, fldLst, cWhere, bSchemaOnly)
                        Else
                            'Error message
                            SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Source Table: " & tblNm1
                        End If
                    End If
                Else
                    'Error message
                    SQLErr = "Does not exits Database: " & db
                End If
            End If

            If cScriptStr.Length > 0 Then
                ' Run uses MasterConnString, so without this prefix the script would run in
                ' master. For example, db "Shop" turns the script into "USE [Shop] " followed by a
                ' line break and the script.
                cScriptStr = "USE [" & db & "] " & vbCrLf & cScriptStr

                ZENVAREX.WaitWind.Start()
                bRetVal = Run(cScriptStr, oSQL.MasterConnString, NONQUERY_FAIL)
                ZENVAREX.WaitWind.Stop(Nothing)

            End If

            If Not bRetVal Then
                If SQLErr.Length > 0 Then oLIB.Msg.Show(SQLErr,
                                "DDL.CreateCopyTableToTable()",
                                 oLIB.Msg.eMsgBtns.OK,
                                 oLIB.Msg.eMsgIcon.Exclamation)
            End If

            ' False covers three cases: a failed check, a target table that already exists, and a
            ' failed Run. Only the failed checks leave text in SQLErr.
            Return bRetVal

        End Function
#End Region

#Region "CopyTableToTable"
        '#######################################################################
        Public Shared Function CopyTableToTable(tblNm1 As String, tblNm2 As String,
                                                eConString As eConnString, Optional fldLst As String = "", Optional cWhere As String = "", Optional bChkExist As Boolean = True) As Boolean
            ' Resolves the enum to a connection string and passes every other argument through
            ' unchanged.
            Return CopyTableToTable(tblNm1, tblNm2, oLIB.GetConnString(eConString), fldLst, cWhere, bChkExist)
        End Function

        '#######################################################################
        Public Shared Function CopyTableToTable(tblNm1 As String, tblNm2 As String,
                                                connString As String, Optional fldLst As String = "", Optional cWhere As String = "", Optional bChkExist As Boolean = True) As Boolean
            ' Copies rows from tblNm1 into tblNm2 within one database. Unlike
            ' CreateCopyTableToTable, the target table must already exist when checks are on.
            Dim bRetVal As Boolean = False
            Dim SQLErr As String = ""
            Dim cScriptStr As String = ""
            Dim areadyCreated As Boolean = False
            Dim db As String = ""

            ' The database name is needed for the USE prefix, because execution goes through the
            ' master connection.
            db = CommonAll.GetDatabseNmFromConnString(connString)

            cScriptStr = Scripts.CopyTableToTable(tblNm1, tblNm2, fldLst, cWhere)
            '==================================================================
            'Check before run, existence of Database, Source Table, Target Table
            If bChkExist Then

                ' Clearing the script means a missing database, target table or source table
                ' leaves it empty. In those cases nothing runs and SQLErr holds the reason.
                cScriptStr = ""
                If IsDatabaseExist5(db) Then
                    'Target table existence check
                    If IsTableExist5(tblNm2, connString) Then
                        'Source table existence check
                        If IsTableExist5(tblNm1, connString) Then
                            cScriptStr = Scripts.CopyTableToTable(tblNm1, tblNm2, fldLst, cWhere)
                        Else
                            'Error message
                            SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Source Table: " & tblNm1
                        End If
                    Else
                        'Error message
                        SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Target Table: " & tblNm2
                    End If
                Else
                    'Error message
                    SQLErr = "Does not exits Database: " & db
                End If
            End If

            If cScriptStr.Length > 0 Then
                ' The same USE prefix as in CreateCopyTableToTable sends the script to the
                ' database named in connString instead of master.
                cScriptStr = "USE [" & db & "] " & vbCrLf & cScriptStr

                ZENVAREX.WaitWind.Start()
                bRetVal = Run(cScriptStr, oSQL.MasterConnString, NONQUERY_FAIL)
                ZENVAREX.WaitWind.Stop(Nothing)

            End If

            If Not bRetVal Then
                If SQLErr.Length > 0 Then oLIB.Msg.Show(SQLErr,
                                "DDL.CopyTableToTable()",
                                 oLIB.Msg.eMsgBtns.OK,
                                 oLIB.Msg.eMsgIcon.Exclamation)
            End If

            ' Returns True only when a non-empty script ran successfully through Run.
            Return bRetVal

        End Function
#End Region

        ''' <summary>
        ''' Reads logical file names through the script from Scripts.GetLogicalName on the
        ''' MasterBusiness connection. The first row goes to log1, and each later row overwrites
        ''' log2, so with three rows log2 holds the third. One row leaves log2 as "", and no rows
        ''' leaves both as "".
        ''' </summary>
        Friend Shared Function LogicalName() As sLogicalName
            Dim cScriptStr As String = ""
            cScriptStr = oSQL.Scripts.GetLogicalName()

            Dim rc As Integer = 0
            Dim log1 As String = ""
            Dim log2 As String = ""

            Dim odt As DataTable = openQuery(cScriptStr, eConnString.MasterBusiness, NONQUERY_FAIL)

            For Each dr As DataRow In odt.Rows
                rc += 1
                If rc = 1 Then
                    log1 = dr("LogicalName").ToString
                Else
                    log2 = dr("LogicalName").ToString
                End If
            Next

            Return New sLogicalName(log1, log2)
        End Function

        Public Shared Function LogicalNameOfDb(db As String) As sLogicalName
            If IsDatabaseExist5(db) Then
            End If

            Dim log1 As String = ""
            Dim log2 As String = ""

            ' The queries run on a connection to db itself, because file_name is evaluated in the
            ' current database.
            Dim connString As String = ConnStringOfAnyBusiness(db)

            ' FILE_NAME(1) and FILE_NAME(2) return the logical names of file ids 1 and 2 of the
            ' connected database; by default on SQL Server these are the primary data file and the
            ' log file.
            log1 = oSQL.Run.GetValue("Select file_name(1) ", connString)
            log2 = oSQL.Run.GetValue("Select file_name(2) ", connString)

            Return New sLogicalName(log1, log2)
        End Function


#Region "CreateCopyDbToDb"
        Public Shared Function CreateCopyDbToDb(tblNm As String, db1 As String, db2 As String, Optional tblNm2 As String = "", Optional fldLst As String = "", Optional cWhere As String = "", Optional bSchemaOnly As Boolean = False, Optional bChkExist As Boolean = True) As Boolean
            ' Creates table tblNm2 in db2 from table tblNm in db1. The database names go straight
            ' to Scripts.CreateCopyDbToDb, so no USE prefix is added before running on the master
            ' connection.
            Dim bRetVal As Boolean = False
            Dim SQLErr As String = ""
            Dim cScriptStr As String = ""

            ' This unchecked script is used only when bChkExist is False.
            cScriptStr = Scripts.CreateCopyDbToDb(tblNm, db1, db2, tblNm2, fldLst, cWhere, bSchemaOnly)

            '==================================================================
            'Check before run, existence of Databases, Source Table, Target Table
            If bChkExist Then

                ' With checks on, the script is rebuilt only when db2 exists, tblNm2 is absent
                ' from db2, db1 exists and tblNm exists in db1, tested in that order. The first
                ' failing test decides the message.
                cScriptStr = ""
                If IsDatabaseExist5(db2) Then
                    'Target table existence check
                    If Not IsTableExist5(tblNm2, ConnStringOfAnyBusiness(db2)) Then
                        'Source database existence check
                        If IsDatabaseExist5(db1) Then
                            'Source table existence check
                            If IsTableExist5(tblNm, ConnStringOfAnyBusiness(db1)) Then
                                cScriptStr = Scripts.CreateCopyDbToDb(tblNm, db1, db2, tblNm2, fldLst, cWhere, bSchemaOnly)
                            Else
                                'Error message
                                SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Source Table: " & tblNm
                            End If
                        Else
                            'Error message
                            SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Source Database: " & db1
                        End If
                    End If
                Else
                    'Error message
                    SQLErr = "Does not exits Target Database: " & db2
                End If
            End If

            If cScriptStr.Length > 0 Then
                ZENVAREX.WaitWind.Start()
                ' Both database names are inside the script, so the master connection can run it
                ' directly.
                bRetVal = Run(cScriptStr, oSQL.MasterConnString, NONQUERY_FAIL)
                ZENVAREX.WaitWind.Stop(Nothing)
            End If


            If Not bRetVal Then
                If SQLErr.Length > 0 Then oLIB.Msg.Show(SQLErr,
                                "DDL.CreateCopyDbToDb()",
                                 oLIB.Msg.eMsgBtns.OK,
                                 oLIB.Msg.eMsgIcon.Exclamation)
            End If

            ' An existing target table gives False with an empty SQLErr, so no message is shown.
            Return bRetVal


        End Function
#End Region

#Region "CopyDbToDb"
        Public Shared Function CopyDbToDb(tblNm As String, db1 As String, db2 As String, Optional tblNm2 As String = "", Optional fldLst As String = "", Optional cWhere As String = "", Optional bChkExist As Boolean = True) As Boolean
            ' Copies rows from tblNm in db1 into tblNm2 in db2. Unlike CreateCopyDbToDb, the
            ' target table must already exist when checks are on.
            Dim bRetVal As Boolean = False
            Dim SQLErr As String = ""
            Dim cScriptStr As String = ""

            cScriptStr = Scripts.CopyDbToDb(tblNm, db1, db2, tblNm2, fldLst, cWhere)

            '==================================================================
            'Check before run, existence of Databases, Source Table, Target Table
            If bChkExist Then

                ' The tests run in this order: target database, target table, source database,
                ' source table. Only when all four pass is the script rebuilt; otherwise SQLErr
                ' names the first missing object.
                cScriptStr = ""
                If IsDatabaseExist5(db2) Then
                    'Target table existence check
                    If IsTableExist5(tblNm2, ConnStringOfAnyBusiness(db2)) Then
                        'Source database existence check
                        If IsDatabaseExist5(db1) Then
                            'Source table existence check
                            If IsTableExist5(tblNm, ConnStringOfAnyBusiness(db1)) Then
                                cScriptStr = Scripts.CopyDbToDb(tblNm, db1, db2, tblNm2, fldLst, cWhere)
                            Else
                                'Error message
                                SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Source Table: " & tblNm
                            End If
                        Else
                            'Error message
                            SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Source Database: " & db1
                        End If
                    Else
                        'Error message
                        SQLErr = IIf(SQLErr.Length > 0, vbCrLf, "") & "Does not exits Target Table: " & tblNm2
                    End If
                Else
                    'Error message
                    SQLErr = "Does not exits Target Database: " & db2
                End If
            End If

            If cScriptStr.Length > 0 Then
                ZENVAREX.WaitWind.Start()
                ' Runs on the master connection because both database names are already in the
                ' script.
                bRetVal = Run(cScriptStr, oSQL.MasterConnString, NONQUERY_FAIL)
                ZENVAREX.WaitWind.Stop(Nothing)
            End If

            If Not bRetVal Then
                If SQLErr.Length > 0 Then oLIB.Msg.Show(SQLErr,
                                "DDL.CopyDbToDb()",
                                 oLIB.Msg.eMsgBtns.OK,
                                 oLIB.Msg.eMsgIcon.Exclamation)
            End If

            Return bRetVal

        End Function


        Public Shared Function CopyDbToDb(tblNm As String, db1 As String, db2 As String, Optional cWhere As String = "") As Boolean
            ' Passes empty strings for the target table name and the field list and always turns
            ' the existence checks on.
            Return CopyDbToDb(tblNm, db1, db2, "", "", cWhere, True)
        End Function
#End Region

#Region "UpdateDbTableToDbTable()"
        Public Shared Function CopyDataOfTableFromDb1ToDbT2(db1 As String, tblNm1 As String, idNm1 As String,
                                                        db2 As String, tblNm2 As String, idNm2 As String,
                                                        Optional fldLst As String = "", Optional cWhere As String = "",
                                                        Optional bChkExist As Boolean = True) As Boolean
            ' An empty target table name or id column name falls back to the source one, so the
            ' same table and key can be compared across two databases.
            tblNm2 = IIf(IsEmpty(tblNm2), tblNm1, tblNm2)
            idNm2 = IIf(IsEmpty(idNm2), idNm1, idNm2)

            Dim bRetVal As Boolean = False
            Dim SQLErr As String = ""
            Dim SQLstr As String = ""

            '==================================================================
            'Check before run, existence of Databases, Source Table, Target Table
            If IsDatabaseExist5(db1) AndAlso IsDatabaseExist5(db2) Then

                Dim db1Connstr As String
                Dim db2Connstr As String

                db1Connstr = ConnStringOfAnyBusiness(db1)
                db2Connstr = ConnStringOfAnyBusiness(db2)
                If IsTableExist5(tblNm1, db1Connstr) AndAlso IsTableExist5(tblNm2, db2Connstr) Then
                    If Scripts.IsTableStructureSame(tblNm1, db1Connstr, tblNm2, db2Connstr) Then
                        If Scripts.IsTableHasTimestamp(tblNm1, db1Connstr) AndAlso Scripts.IsTableHasTimestamp(tblNm2, db2Connstr) Then

                            Dim dsrc As New BindingSource
                            Dim dtar As New BindingSource

                            ' Wrapping the DataTable in a BindingSource lets the loop enumerate
                            ' DataRowView items, which ValesUsingDataRowView expects.
                            dsrc.DataSource = oSQL.openQuery("SELECT * FROM " & tblNm1, db1Connstr, Nothing, NONQUERY_FAIL)

                            For Each oBS As DataRowView In dsrc
                                ' Each source row's id text is compared with the target id column.
                                ' A count other than 1 (0 for a missing row, or 2 or more for
                                ' duplicates) takes the insert branch. For example, id 42 missing
                                ' from the target gives "insert command of 42".
                                If oSQL.Run.GetValue("SELECT COUNT(" & idNm2 & ") FROM " & tblNm2 & " WHERE " & idNm2 & "=" & oBS(idNm1).ToString, db2Connstr) <> 1 Then
                                    SQLstr &= "insert command of " & oBS(idNm1).ToString & vbCrLf & vbCrLf
                                    Dim rf As String = ""
                                    ' The field list of the source table and the row's value list
                                    ' are passed to ScriptsAll.InsertCommand, and the resulting
                                    ' command is shown in a message box instead of being run.
                                    rf = oSQL.DDL.MetaData.FieldList(tblNm1, db1Connstr, "")
                                    Dim sVal As String
                                    sVal = ValesUsingDataRowView(oBS, rf, True, eDataBaseTyp.SQLServer)

                                    MessageBox.Show(ScriptsAll.InsertCommand(tblNm1, rf, sVal).ToString)

                                Else


                                    ' A target row with the same id adds only an "update command
                                    ' of" line to the summary text.
                                    SQLstr &= "update command of " & oBS(idNm1).ToString & vbCrLf & vbCrLf
                                End If

                            Next

                        End If
                    End If
                End If
            End If

            ' The summary built in SQLstr goes to the clipboard, and "done" is shown whether or
            ' not the gating checks passed.
            oLIB.copyToClip(SQLstr)
            MessageBox.Show("done")

            If Not bRetVal Then
                If SQLErr.Length > 0 Then oLIB.Msg.Show(SQLErr,
                                    "DDL.UpdateDbTableToDbTable()",
                                     oLIB.Msg.eMsgBtns.OK,
                                     oLIB.Msg.eMsgIcon.Exclamation)
            End If

            Return bRetVal

        End Function

        Public Shared Function UpdateDbTableToDbTable(db1 As String, tblNm1 As String, idNm1 As String, db2 As String, tblNm2 As String, idNm2 As String, Optional fldLst As String = "", Optional cWhere As String = "", Optional bChkExist As Boolean = True) As Boolean
            ' Unlike CopyDataOfTableFromDb1ToDbT2, the defaults here test Length, so tblNm2 and
            ' idNm2 must not be Nothing.
            tblNm2 = IIf(tblNm2.Length <= 0, tblNm1, tblNm2)
            idNm2 = IIf(idNm2.Length <= 0, idNm1, idNm2)

            Dim bRetVal As Boolean = False
            Dim SQLErr As String = ""
            Dim SQLstr As String = ""

            '==================================================================
            'Check before run, existence of Databases, Source Table, Target Table
            If IsDatabaseExist5(db1) AndAlso IsDatabaseExist5(db2) Then

                Dim db1Connstr As String
                Dim db2Connstr As String

                db1Connstr = ConnStringOfAnyBusiness(db1)
                db2Connstr = ConnStringOfAnyBusiness(db2)
                If IsTableExist5(tblNm1, db1Connstr) AndAlso IsTableExist5(tblNm2, db2Connstr) Then
                    If Scripts.IsTableStructureSame(tblNm1, db1Connstr, tblNm2, db2Connstr) Then
                        If Scripts.IsTableHasTimestamp(tblNm1, db1Connstr) AndAlso Scripts.IsTableHasTimestamp(tblNm2, db2Connstr) Then

                            Dim dsrc As New BindingSource
                            Dim dtar As New BindingSource

                            dsrc.DataSource = oSQL.openQuery("SELECT * FROM " & tblNm1, db1Connstr, Nothing, NONQUERY_FAIL)

                            For Each oBS As DataRowView In dsrc
                                ' A count of exactly 1 means the id exists once in the target. Any
                                ' other count, including duplicates, goes to the insert branch.
                                If oSQL.Run.GetValue("SELECT COUNT(" & idNm2 & ") FROM " & tblNm2 & " WHERE " & idNm2 & "=" & oBS(idNm1).ToString, db2Connstr) <> 1 Then
                                    SQLstr &= "insert command of " & oBS(idNm1).ToString & vbCrLf & vbCrLf
                                    Dim rf As String = ""
                                    rf = oSQL.DDL.MetaData.FieldList(tblNm1, db1Connstr, "")
                                    Dim sVal As String
                                    sVal = ValesUsingDataRowView(oBS, rf, True, eDataBaseTyp.SQLServer)

                                    MessageBox.Show(ScriptsAll.InsertCommand(tblNm1, rf, sVal).ToString)

                                Else


                                    SQLstr &= "update command of " & oBS(idNm1).ToString & vbCrLf & vbCrLf
                                End If

                            Next

                        End If
                    End If
                End If
            End If

            oLIB.copyToClip(SQLstr)
            MessageBox.Show("done")

            If Not bRetVal Then
                If SQLErr.Length > 0 Then oLIB.Msg.Show(SQLErr,
                                    "DDL.UpdateDbTableToDbTable()",
                                     oLIB.Msg.eMsgBtns.OK,
                                     oLIB.Msg.eMsgIcon.Exclamation)
            End If

            Return bRetVal
        End Function

        Public Shared Function UpdateDbTableToDbTable(db1 As String, tblNm1 As String, idNm1 As String, db2 As String, Optional fldLst As String = "", Optional cWhere As String = "", Optional bChkExist As Boolean = True) As Boolean
            ' Passes empty target names, so the table name and id column default to the source
            ' ones.
            Return UpdateDbTableToDbTable(db1, tblNm1, idNm1, db2, "", "", fldLst, cWhere, bChkExist)
        End Function

        ''' <summary>
        ''' Builds a comma-separated list of SQL literals from one row, in the order of the table's
        ''' columns.
        ''' </summary>
        Friend Shared Function ValesUsingDataRowView(oBS As DataRowView, FldListInclude As String, bExclude As Boolean, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
            Dim cRetStr As String

            If cRetStr IsNot Nothing Then Return cRetStr


            ' A non-empty list with bExclude True names columns to leave out. With bExclude False,
            ' the list is first replaced by the bracketed or quoted names that OrderingOfFields
            ' returns.
            If FldListInclude <> "" Then
                If Not bExclude Then FldListInclude = OrderingOfFields(oBS, FldListInclude, dbType)
            End If

            Dim bFirstTime As Boolean = True
            Dim oSb As New Text.StringBuilder
            Dim oDt As DataTable = oBS.Row.Table

            Dim bRetVal As Boolean = False
            ' Each column is kept or dropped by testing its name against the list. An empty list
            ' keeps every column, apart from the binary ones dropped below.
            For i As Integer = 0 To oDt.Columns.Count - 1
                If FldListInclude <> "" Then
                    If bExclude Then
                        bRetVal = Not oLIB.VFP.IsInList(oDt.Columns.Item(i).ColumnName.ToString, FldListInclude.ToString)
                    Else
                        bRetVal = oLIB.VFP.IsInList(oDt.Columns.Item(i).ColumnName.ToString, FldListInclude.ToString)
                    End If
                Else
                    bRetVal = True
                End If

                ' Byte[] columns are dropped even when listed, so the value count can be smaller
                ' than the number of listed fields.
                If oDt.Columns.Item(i).DataType.ToString.Contains("System.Byte[]") Then bRetVal = False

                If bRetVal Then
                    ' bFirstTime puts ", " only between emitted values, so there is no leading or
                    ' trailing comma.
                    If Not bFirstTime Then oSb.Append(", ")
                    Dim tmpStr As String = ""
                    Dim oVal As Object = oBS.Row.Item(i)
                    ' Each value's formatting follows its runtime type. A row (Id=7, Name="Ann",
                    ' Note=DBNull) with an empty list gives "7, " then the Strings.ToSave form of
                    ' "Ann", then ", null".
                    Select Case oVal.GetType.ToString
                        Case "System.Date", "System.DateTime"
                            tmpStr = oLIB.Dates.ToSave(oVal)
                            ' MDB keeps the Dates.ToSave form; every other dbType, SQLServer
                            ' included, uses the Dates.ToSaveSql form.
                            If dbType <> eDataBaseTyp.MDB Then
                                tmpStr = oLIB.Dates.ToSaveSql(oVal)
                            End If
                        Case "System.String"
                            tmpStr = oLIB.Strings.ToSave(oVal)
                        Case "System.DBNull"
                            tmpStr = "null"
                        Case Else
                            ' Numbers, booleans and other types use their trimmed ToString text
                            ' with no quoting.
                            tmpStr = oVal.ToString.Trim
                    End Select
                    oSb.Append(tmpStr)
                    bFirstTime = False
                End If
            Next

            cRetStr = oSb.ToString

            Return cRetStr

        End Function

        ''' <summary>
        ''' Returns the row's column names in table order, filtered by FldListInclude, so the output
        ''' order follows the table and not the list.
        ''' </summary>
        Friend Shared Function OrderingOfFields(oBS As DataRowView, FldListInclude As String, Optional ByVal dbType As eDataBaseTyp = eDataBaseTyp.MDB) As String
            Dim cRetStr As String

            If cRetStr IsNot Nothing Then Return cRetStr


            Dim bFirstTime As Boolean = True
            Dim oSb As New Text.StringBuilder
            Dim oDt As DataTable = oBS.Row.Table

            Dim bRetVal As Boolean = False
            For i As Integer = 0 To oDt.Columns.Count - 1
                ' An empty FldListInclude keeps every column; otherwise a column is kept when
                ' oLIB.VFP.IsInList matches its name.
                If FldListInclude <> "" Then
                    bRetVal = oLIB.VFP.IsInList(oDt.Columns.Item(i).ColumnName.ToString, FldListInclude.ToString)
                Else
                    bRetVal = True
                End If

                If bRetVal Then
                    If Not bFirstTime Then oSb.Append(", ")
                    Dim tmpStr As String = ""

                    ' MDB and SQLServer wrap names as " [Name]", and MySQL as " 'Name'". For
                    ' columns Id and Qty both kept under SQLServer, the result is " [Id],  [Qty]".
                    ' Any other dbType appends an empty string after the separator.
                    Select Case dbType
                        Case eDataBaseTyp.MDB
                            tmpStr = " [" & oDt.Columns.Item(i).ColumnName.ToString & "]"
                        Case eDataBaseTyp.SQLServer
                            tmpStr = " [" & oDt.Columns.Item(i).ColumnName.ToString & "]"
                        Case eDataBaseTyp.MySQL
                            tmpStr = " '" & oDt.Columns.Item(i).ColumnName.ToString & "'"
                    End Select
                    oSb.Append(tmpStr)
                    bFirstTime = False
                End If
            Next

            cRetStr = oSb.ToString

            Return cRetStr

        End Function

#End Region

        ''' <summary>
        ''' Returns True only when the database and the table both exist. With bRemove, the result
        ''' becomes the outcome of dropping the table.
        ''' </summary>
        Friend Shared Function IsTableExist(tblNm As String, db As String, Optional bRemove As Boolean = False) As Boolean
            Dim bRetVal As Boolean = False

            If IsDatabaseExist5(db) Then
                If IsTableExist5(tblNm, ConnStringOfAnyBusiness(db)) Then
                    bRetVal = True
                    ' bChkExist is False because existence was already confirmed just above.
                    If bRemove Then bRetVal = RemoveTable(tblNm, db, False)
                End If
            End If

            Return bRetVal
        End Function

        Public Shared Function RemoveTable(tblNm As String, db As String, Optional bChkExist As Boolean = True) As Boolean
            Dim bRetVal As Boolean = False
            ' The table name is qualified by TableNmSchemaExpr with db, because the DROP runs on
            ' the master connection.
            Dim SQLstr As String = "DROP TABLE " & Scripts.TableNmSchemaExpr(tblNm, db)

            If bChkExist Then
                ' With checks on, a missing database or table leaves the statement empty, and the
                ' method returns False without running anything.
                SQLstr = ""
                If IsDatabaseExist5(db) Then
                    If IsTableExist5(tblNm, ConnStringOfAnyBusiness(db)) Then
                        SQLstr = "DROP TABLE " & Scripts.TableNmSchemaExpr(tblNm, db)
                    End If
                End If
            End If

            If SQLstr.Length > 0 Then
                ZENVAREX.WaitWind.Start()
                bRetVal = Run(SQLstr, oSQL.MasterConnString, NONQUERY_FAIL)
                ZENVAREX.WaitWind.Stop(Nothing)
            End If

            Return bRetVal
        End Function

        Partial Public NotInheritable Class MetaData
            Friend Shared Function DbAccessMode(db1 As String) As eSQLDbAccessMode
                Dim cMsgText As String = ""

                ' An empty database name returns Invalid before any query runs.
                If IsEmpty(db1) Then Return eSQLDbAccessMode.Invalid

                If IsDatabaseExist5(db1) Then
                    Dim cSQLStr As String = ""
                    ' sys.databases.user_access is 0 for MULTI_USER, 1 for SINGLE_USER and 2 for
                    ' RESTRICTED_USER. The CInt result is returned as eSQLDbAccessMode, so the
                    ' enum's numbers must match these.
                    cSQLStr &= "SELECT i.user_access " & vbCrLf
                    cSQLStr &= "FROM sys.databases AS i " & vbCrLf
                    cSQLStr &= "WHERE i.name=" & oLIB.Strings.ToSave(db1)

                    Return CInt(oSQL.Run.GetValue(cSQLStr, oSQL.MasterConnString))
                Else
                    Return eSQLDbAccessMode.Invalid
                End If
            End Function

            Friend Shared Function IsDbMultiUser(db1 As String) As Boolean
                Dim cMsgText As String = ""

                ' An empty name or a missing database returns False, so this result cannot tell a
                ' missing database apart from single-user or restricted access.
                If IsEmpty(db1) Then Return False

                If IsDatabaseExist5(db1) Then
                    Return DbAccessMode(db1) = eSQLDbAccessMode.MULTI_USER
                Else
                    Return False
                End If
            End Function

            Friend Shared Function ToSingleUserMode(db1 As String) As Boolean
                Dim cMsgText As String = ""
                ' Invalid returns False, and a database already in SINGLE_USER returns True
                ' without running a script.
                Dim zDbAccMode As eSQLDbAccessMode = DbAccessMode(db1)

                If zDbAccMode = eSQLDbAccessMode.Invalid Then
                    Return False
                Else
                    If zDbAccMode = eSQLDbAccessMode.SINGLE_USER Then
                        Return True
                    End If
                End If

                Dim cScript As String
                Dim timOut As Integer = 900

                cScript = ""
                cScript &= "ALTER DATABASE [" & db1 & "]" & vbCrLf
                ' ROLLBACK IMMEDIATE rolls back open transactions of other connections and
                ' disconnects them, so the ALTER does not wait for them.
                cScript &= "SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf & vbCrLf

                ' The script runs through DatabaseSqlRun_trd under the Thermo window with a 900
                ' timeout. A Nothing result counts as failure.
                If ZENVAREX.Thermo.ShowFix(AddressOf DatabaseSqlRun_trd, "CATALOG DATABASE RESTORE", "Set SINGLE_USER to Databse", cScript, MasterConnString, timOut) Is Nothing Then
                    Return False
                Else
                    Return True
                End If

            End Function

            Friend Shared Function ToMultiUserMode(db1 As String) As Boolean
                Dim cMsgText As String = ""
                ' Invalid returns False, and a database already in MULTI_USER returns True without
                ' running a script.
                Dim zDbAccMode As eSQLDbAccessMode = DbAccessMode(db1)

                If zDbAccMode = eSQLDbAccessMode.Invalid Then
                    Return False
                Else
                    If zDbAccMode = eSQLDbAccessMode.MULTI_USER Then
                        Return True
                    End If
                End If

                Dim cScript As String
                Dim timOut As Integer = 900

                cScript = ""
                ' Before the ALTER, a kill statement is built for every session in sysprocesses
                ' attached to the database, which frees the single connection that holds it. For
                ' example, spids 53 and 61 produce "kill 53;kill 61;". The varchar(8000) variable
                ' limits how long that list can be.
                cScript = "Declare @kill varchar(8000) = ''; " & vbCrLf
                cScript &= "Select @kill = @kill + 'kill ' + CONVERT(varchar(5), spid) + ';'  " & vbCrLf
                cScript &= "FROM master..sysprocesses " & vbCrLf
                cScript &= "WHERE dbid = db_id(" & oLIB.Strings.ToSave(db1) & ") " & vbCrLf
                cScript &= "EXEC(@kill); " & vbCrLf & vbCrLf

                ' The ALTER comes after the kills in the same batch, so it runs once the
                ' database's other sessions have been ended.
                cScript &= "ALTER DATABASE [" & db1 & "]" & vbCrLf
                cScript &= "SET MULTI_USER WITH ROLLBACK IMMEDIATE" & vbCrLf & vbCrLf

                ' Runs like ToSingleUserMode; a Nothing result from ShowFix means False.
                If ZENVAREX.Thermo.ShowFix(AddressOf DatabaseSqlRun_trd, "CATALOG DATABASE RESTORE", "Set MULTI_USER to Databse", cScript, MasterConnString, timOut) Is Nothing Then
                    Return False
                Else
                    Return True
                End If

            End Function


            Public Shared Function GetTableId(db1 As String, tbl As String) As Integer
                ' Starts at -1, and any exception from the lookup or the conversion leaves -1 as
                ' the result.
                Dim cRetInt As Integer = -1

                Try
                    Dim cScript As String

                    ' The match is on the table name alone, with no schema, and the query runs in
                    ' db1 through its own connection string.
                    cScript = "SELECT object_id FROM sys.tables" & vbCrLf
                    cScript &= "WHERE name=" & oLIB.Strings.ToSave(tbl)

                    Dim cConstr As String
                    cConstr = oSQL.ConnStringOfAnyBusiness(db1)

                    cRetInt = oSQL.Run.GetValue(cScript, cConstr)
                Catch ex As Exception
                    'No action
                End Try

                Return cRetInt

            End Function

            Private Shared Function GetSchemaTable(db1 As String, tbl As String) As DataTable
                ' Returns the catalog rows of tbl's columns, with the type name added as DataTyp.
                ' On any exception it shows a message box and returns the empty DataTable created
                ' here.
                Dim odt As New DataTable
                Try
                    Dim cConstr As String
                    cConstr = oSQL.ConnStringOfAnyBusiness(db1)

                    Dim cScript As String

                    cScript = "SELECT TYPE_NAME(i.system_type_id) As DataTyp,i.* " & vbCrLf
                    cScript &= "FROM sys.columns AS i " & vbCrLf
                    ' OBJECT_NAME matches by name only, so columns of every object with that name
                    ' in db1, views included, are returned.
                    cScript &= "WHERE OBJECT_NAME(i.object_id)=" & oLIB.Strings.ToSave(tbl)

                    odt = oSQL.openQuery(cScript, cConstr, Nothing, NONQUERY_FAIL)
                Catch ex As Exception
                    MsgBox("SORRY!" & vbCr &
                            ex.Message & Space(25),
                            MsgBoxStyle.Critical, "DataMaster.oSQL.MetaInfo")
                Finally
                End Try

                Return odt
            End Function
        End Class


    End Class

End Class
End Namespace
