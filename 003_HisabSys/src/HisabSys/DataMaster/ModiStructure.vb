' Brings a company's business database up to the structure of the source catalog.
' ThermoIntelligent resolves the current company's database and passes it to ThermoVersion.
' ThermoVersion does not start when SystemData.Master.TcpIpFileExist is true or when either
' database is not in multi-user mode, and it returns early when the target is already flagged as
' updated. Otherwise ThermoVersion_trd runs under a progress window and applies, in a fixed order,
' functions, column changes, missing tables, constraints, views and stored procedures, logging
' each stage to a shared action report before flagging the target as updated.
Namespace HisabSys.DataMaster
Partial Public NotInheritable Class oSQL
    Partial Public NotInheritable Class DDL
        Partial Public NotInheritable Class MetaData
            Partial Public NotInheritable Class ModiStructure
                ''' <summary>
                ''' With no current company code there is nothing to upgrade, so True is returned;
                ''' otherwise the code is mapped to its database name and the full check-and-upgrade
                ''' of ThermoVersion runs with the updated-flag check on.
                ''' </summary>
                Public Shared Function ThermoIntelligent() As Boolean
                    Dim _c As String = SystemData.Company.Master.CurCode
                    If IsEmpty(_c) Then Return True
                    Dim _db As String = SystemData.Company.Server.GetDatabaseNameByCode(_c)
                    Return ThermoVersion(_db)
                End Function
                ''' <summary>
                ''' Returns False when the upgrade is blocked or nothing ran, True when the target
                ''' is already flagged as updated, and otherwise the Boolean handed back by the
                ''' progress window, or False when that is Nothing.
                ''' </summary>
                Public Shared Function ThermoVersion(ByVal db2 As String, Optional ByVal bApplyIntelligence As Boolean = True) As Boolean
                    Dim _bypass As Boolean = False
                    Dim db As String = oSQL.DDL.MetaData.Catalog.SourceDb
                    ' A target name that does not resolve to an existing database is blanked, so
                    ' the guard below skips everything and False is returned.
                    If Not oSQL.IsDatabaseExist5(db2) Then db2 = ""
                    If Not IsEmpty(db) And Not IsEmpty(db2) Then
                        ' When TcpIpFileExist is true the upgrade is not attempted at all.
                        If SystemData.Master.TcpIpFileExist Then Return False
                        ' The source catalog is checked for multi-user mode first and the target
                        ' second; the first one that fails shows a red warning and stops the
                        ' upgrade.
                        If Not oSQL.DDL.MetaData.IsDbMultiUser(db) Then
                            oLIB.Msg.FontColor = Drawing.Color.Red
                            ZENVAREX.Dialogs.Msg.Show("Wanring! Data structure modification of the Catalog '" & db & "' is suspended." & vbCrLf & _
                                "It is not in MULTI-USER mode. Change it first accordingly." & vbCrLf & vbCrLf & _
                                "Else, business data structure may invalid and inconsistent!", "BUSINESS DATA STRUCTURE UPGRADE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                            Return False
                        ElseIf Not oSQL.DDL.MetaData.IsDbMultiUser(db2) Then
                            oLIB.Msg.FontColor = Drawing.Color.Red
                            ZENVAREX.Dialogs.Msg.Show("Wanring! Data structure modification of the target database '" & db2 & "' is suspended." & vbCrLf & _
                                "It is not in MULTI-USER mode. Change it first accordingly." & vbCrLf & vbCrLf & _
                                "Else, business data structure may invalid and inconsistent!", "BUSINESS DATA STRUCTURE UPGRADE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                            Return False
                        End If
                        If bApplyIntelligence Then
                            '   if already updated, skip the following function call
                            '   if found any way the actual data structure to be different,
                            '       (but not updated yet), continue to the following
                            If oSQL.DDL.MetaData.BakFileInfo.isBusinessDbUpdated(db2) Then Return True
                        End If
                        ' db2 is passed as the single argument to ThermoVersion_trd, which reads
                        ' it back from e.Arguments(0).
                        Dim _thermoRslt As Object = ZENVAREX.Thermo.Show(AddressOf ThermoVersion_trd, "UPGRADE DATABASE " & db2, eShowAutoCounter.Details, db2)
                        If _thermoRslt IsNot Nothing Then
                            _bypass = CBool(_thermoRslt)
                        End If
                    End If
                    Return _bypass
                End Function
                ''' <summary>
                ''' Worker run by the progress window. Tables and columns are aligned before
                ''' default, primary key and foreign key constraints are added. Primary keys come
                ''' before foreign keys, since a foreign key needs the referenced key to exist.
                ''' Views and stored procedures are dropped and then recreated last, so they are
                ''' built against the final table layout without name clashes.
                ''' </summary>
                Private Shared Sub ThermoVersion_trd(ByVal sender As Object, ByVal e As ThermoEventArgs)
                    Dim dbName As String = ""
                    Dim result As Integer = NONQUERY_FAIL
                    ' Without an argument the name stays empty and the Sub exits below without
                    ' touching the report.
                    If e.Arguments.Count > 0 Then
                        dbName = CStr(e.Arguments(0))
                    End If
                    Dim db As String = oSQL.DDL.MetaData.Catalog.SourceDb
                    Dim db2 As String = dbName
                    If IsEmpty(db) Or IsEmpty(db2) Then Exit Sub
                    '   Action Report
                    oSQL.DDL.MetaData.ActionReport.Reset(db2)
                    oSQL.DDL.MetaData.ActionReport.Header = "[Thermo generated]"
                    oSQL.DDL.MetaData.ActionReport.Line()
                    '   Function(s)
                    oSQL.DDL.MetaData.ActionReport.Header = "Copies absent Function(s):"
                    e.Window.Message = "Copies absent Function(s):"
                    With New oSQL.DDL.MetaData.Creates
                        If .FnMissingAll(db, db2, Nothing) Then
                        Else
                        End If
                    End With
                    '   Table(s) and Column(s)
                    oSQL.DDL.MetaData.ActionReport.Header = "TABLES"
                    e.Window.Message = "Altering mis-match column(s) in existing Table(s):"
                    ' Mode 2 is passed through to Creates.ColumnsAlterAll; in Scripts.ColumnsAlter
                    ' that value yields both the alterations of matching columns and the additions
                    ' of absent ones.
                    If ColumnsAlterAll(db2, 2, Nothing) Then
                    End If
                    oSQL.DDL.MetaData.ActionReport.Header = "Copies absent Table(s):"
                    e.Window.Message = "Copies absent Table(s):"
                    With New oSQL.DDL.MetaData.Creates
                        If .MissingTables(db, db2, Nothing) Then
                        End If
                    End With
                    '   Default Constraint(s)
                    oSQL.DDL.MetaData.ActionReport.Header = "DefaultConstraint(s):"
                    e.Window.Message = "Adding missing DefaultConstraint(s):"
                    With New oSQL.DDL.MetaData.Creates
                        If .MissingDFAll(db, db2, Nothing) Then
                        Else
                        End If
                    End With
                    '   Primary Key Constraint(s)
                    oSQL.DDL.MetaData.ActionReport.Header = "Primary Key Constraint(s):"
                    e.Window.Message = "Adding missing Primary Key Constraint(s):"
                    With New oSQL.DDL.MetaData.Creates
                        If .MissingPKAll(db, db2, Nothing) Then
                        Else
                        End If
                    End With
                    '   Foreign Key Constraint(s)
                    oSQL.DDL.MetaData.ActionReport.Header = "Foreign Key Constraint(s):"
                    e.Window.Message = "Adding missing Foreign Key Constraint(s):"
                    With New oSQL.DDL.MetaData.Creates
                        If .MissingFKAll(db, db2, Nothing) Then
                        Else
                        End If
                    End With
                    '   View(s)
                    oSQL.DDL.MetaData.ActionReport.Header = "Drop all existing Views:"
                    e.Window.Message = "Drop all existing Views:"
                    With New oSQL.DDL.MetaData.Creates
                        If .DropViewsAll(db, db2, Nothing) Then
                        End If
                    End With
                    oSQL.DDL.MetaData.ActionReport.Header = "Recreates all Views:"
                    e.Window.Message = "Recreates all existing Views:"
                    With New oSQL.DDL.MetaData.Creates
                        If .CopyViewsAll(db, db2, Nothing) Then
                        End If
                    End With
                    '   Stored Procedure(s)
                    oSQL.DDL.MetaData.ActionReport.Header = "Drop all existing StoredProcedures:"
                    e.Window.Message = "Drop all existing StoredProcedures:"
                    With New oSQL.DDL.MetaData.Creates
                        If .DropStoredProceduresAll(db, db2, Nothing) Then
                        End If
                    End With
                    oSQL.DDL.MetaData.ActionReport.Header = "Creates all StoredProcedures:"
                    e.Window.Message = "Creates all StoredProcedures:"
                    With New oSQL.DDL.MetaData.Creates
                        If .CopyStoredProceduresAll(db, db2, Nothing) Then
                        End If
                    End With
                    ' The report is closed, the target is flagged as updated so the next
                    ' ThermoVersion call with intelligence on returns early, and the report is
                    ' then saved.
                    oSQL.DDL.MetaData.ActionReport.End()
                    oSQL.DDL.MetaData.BakFileInfo.isBusinessDbUpdated(db2, True)
                    oSQL.DDL.MetaData.ActionReport.SaveReport()
                End Sub
                ''' <summary>
                ''' Returns False without doing anything when no source catalog is set; otherwise it
                ''' compares that catalog against db2 through Creates.ColumnsAlterAll with the same
                ''' mode and progress arguments.
                ''' </summary>
                <STAThread>
                Public Shared Function ColumnsAlterAll(ByVal db2 As String,
                                     Optional ByVal n As Integer = 0,
                                     Optional ByVal e As ProgressEventArgs = Nothing) As Boolean
                    Dim result As Boolean = False
                    If IsEmpty(oSQL.DDL.MetaData.Catalog.SourceDb) Then
                        Return result
                    End If
                    result = oSQL.DDL.MetaData.Creates.ColumnsAlterAll(oSQL.DDL.MetaData.Catalog.SourceDb, db2, n, e)
                    Return result
                End Function
            End Class
        End Class
    End Class
End Class
End Namespace
